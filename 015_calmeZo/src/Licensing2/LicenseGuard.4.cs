/*
 * Builds machine-bound license key strings for LicenseGuard and provides helpers around them:
 * reading assembly metadata text, showing a message, and finding the running executable's path.
 * The three key builders (BuildPrimaryKey, BuildKeyVariantA, BuildKeyVariantB) each form six
 * segments. Each segment takes two bytes from the EmbeddedResourceDecryptor.hd output of a
 * hardware identifier, or of the key built so far when that source is off. Each builder can
 * instead reuse segments from a cached license string in a shared static field through
 * BuildKeySegments. All three builders hold InitLock while they read the cache and build, and
 * BuildKey chooses variant A or B from the edition name. GetExecutableLocation keeps its first
 * successful result in the shared SessionToken field.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Text;
using System.Management;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.IO.IsolatedStorage;
using f;
using App.Resources2;

namespace Licensing2
{
    internal partial class LicenseGuard : LicenseProvider
    {
        /// <summary>
        /// Returns the text of one assembly-level attribute chosen by attributeType, tested against
        /// a fixed list of resolved types in order, and the first match wins. Each attribute branch
        /// reads only the first instance found without inheritance, so an assembly that lacks that
        /// attribute makes the [0] index throw and the catch turns it into an empty string. A type
        /// that matches no branch also gives an empty string, so callers cannot tell an absent
        /// attribute from an unsupported type.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private string GetAssemblyAttributeText(Assembly assembly, Type attributeType)
        {
            try
            {
                // The type resolved here has to be the one the branch casts to, here
                // AssemblyCompanyAttribute; otherwise the cast throws and the catch returns an
                // empty string. The same holds for each branch below.
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777226)))
                {
                    object[] companyAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyCompanyAttribute company = (AssemblyCompanyAttribute)companyAttributes[0];
                    return company.Company.ToString();
                }
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777233)))
                {
                    var copyrightAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyCopyrightAttribute copyright = (AssemblyCopyrightAttribute)copyrightAttributes[0];
                    return copyright.Copyright.ToString();
                }
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777229)))
                {
                    var descriptionAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyDescriptionAttribute description = (AssemblyDescriptionAttribute)descriptionAttributes[0];
                    return description.Description.ToString();
                }
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777224)))
                {
                    var productAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyProductAttribute product = (AssemblyProductAttribute)productAttributes[0];
                    return product.Product.ToString();
                }
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777228)))
                {
                    var titleAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyTitleAttribute title = (AssemblyTitleAttribute)titleAttributes[0];
                    return title.Title.ToString();
                }
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777227)))
                {
                    var trademarkAttributes = assembly.GetCustomAttributes(attributeType, false);
                    AssemblyTrademarkAttribute trademark = (AssemblyTrademarkAttribute)trademarkAttributes[0];
                    return trademark.Trademark.ToString();
                }
                // This branch reads the assembly version instead of an attribute, and removes
                // every occurrence of two resource strings from its text before returning it.
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777529)))
                {
                    Version version = assembly.GetName().Version;
                    string versionText = version.ToString().Replace(EmbeddedResourceDecryptor.GetString(360), "").Replace(EmbeddedResourceDecryptor.GetString(364), "");
                    return versionText;
                }
                // Returns only the simple assembly name from GetName, without version, culture or
                // key.
                if (attributeType == Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(16777466)))
                {
                    string name = assembly.GetName().Name;
                    return name;
                }
            }
            catch
            {
                // Any failure ends here, such as a missing attribute, a failed cast or a failed
                // type lookup, and callers always get a string, never an exception.
                return "";
            }
            return "";
        }

        /// <summary>
        /// Shows message through the first channel that works: a static handler method on a type
        /// marked with Markers.TypeOnlyAttribute, then MessageBox, then ReportFallback. Only the
        /// first marked type found is used. The outer catch swallows everything, so this method
        /// never throws to its caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ShowMessage(string message)
        {
            try
            {
                try
                {
                    // Scans every type in the assembly that declares the type resolved from this
                    // handle, and each type's own attributes without inheritance.
                    Type[] types = Type.GetTypeFromHandle(HandleResolver.e53w34m968awCm9P85taUZe(33554468)).Assembly.GetTypes();
                    for (int i = 0; i < types.Length; i++)
                    {
                        object[] attributes = types[i].GetCustomAttributes(false);
                        for (int j = 0; j < attributes.Length; j++)
                        {
                            object attribute = attributes[j];
                            // The marker is matched by its full name text, not by type, so an
                            // attribute with the same simple name in another namespace does not
                            // count. If no type carries it, the loops end and control falls
                            // through to MessageBox.
                            if (attribute.GetType().FullName == "Markers.TypeOnlyAttribute")
                            {
                                Type handlerType = types[i];
                                string methodName = EmbeddedResourceDecryptor.GetString(368);
                                object[] arguments = new object[1];
                                arguments[0] = message;
                                // The target is null, so the method named by resource string 368
                                // has to be static and accept the message as its only argument. If
                                // lookup or invocation throws, the empty catch below sends control
                                // on to MessageBox.
                                handlerType.InvokeMember(methodName, BindingFlags.InvokeMethod, null, null, arguments);
                                // Returning here skips the MessageBox fallback once a marked
                                // handler has been called.
                                return;
                            }
                        }
                    }
                }
                catch
                {
                }
                try
                {
                    // Reached when no marked type exists or the reflection path threw.
                    // MessageBox.Show can itself throw, for example when the process is not
                    // running in user-interactive mode, and then the text is handed to
                    // ReportFallback.
                    MessageBox.Show(message);
                }
                catch
                {
                    // The message is wrapped between two resource strings before it is passed on.
                    ReportFallback(EmbeddedResourceDecryptor.GetString(372) + message + EmbeddedResourceDecryptor.GetString(376));
                }
            }
            catch
            {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ReportFallback(string message)
        {
        }

        /// <summary>
        /// Returns the full path of the running executable. It is computed on the first call and
        /// stored in SessionToken, and later calls return the stored value without looking again.
        /// An exception returns an empty string and stores nothing, so the next call tries again.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetExecutableLocation()
        {
            try
            {
                if (SessionToken == null)
                {
                    // GetEntryAssembly returns null when the process was started from unmanaged
                    // code, so that case asks Windows for the module path directly.
                    Assembly entryAssembly = Assembly.GetEntryAssembly();
                    if (entryAssembly == null)
                    {
                        try
                        {
                            // GetModuleFileName with a null module handle fills the buffer with
                            // the path of the process executable. The capacity is 260 characters,
                            // so a longer path comes back truncated before GetFullPath normalizes
                            // it.
                            StringBuilder moduleName = new StringBuilder(260);
                            GetModuleFileName(IntPtr.Zero, moduleName, moduleName.Capacity);
                            SessionToken = Path.GetFullPath(moduleName.ToString());
                        }

                        catch
                        {
                            string fallbackCodeBase = entryAssembly.EscapedCodeBase;
                            Uri fallbackUri = new Uri(fallbackCodeBase);
                            if (fallbackUri.Scheme == EmbeddedResourceDecryptor.GetString(380))
                            {
                                SessionToken = ToLocalFilePath(fallbackCodeBase);
                            }

                            else
                            {
                                SessionToken = fallbackUri.ToString();
                            }
                        }
                    }
                    else
                    {
                        // With a managed entry assembly, its escaped code base URI is used. When
                        // the scheme equals resource string 380 it is converted to a local path,
                        // otherwise the URI text itself is stored.
                        string codeBase = entryAssembly.EscapedCodeBase;
                        Uri codeBaseUri = new Uri(codeBase);
                        if (codeBaseUri.Scheme == EmbeddedResourceDecryptor.GetString(380))
                        {
                            SessionToken = ToLocalFilePath(codeBase);
                        }

                        else
                        {
                            SessionToken = codeBaseUri.ToString();
                        }
                    }
                }

                return SessionToken;
            }

            catch
            {
                return "";
            }
        }

        /// <summary>
        /// Turns a URI string into a local path. Uri.LocalPath leaves out any fragment, so the
        /// fragment is appended again to keep any text after a '#'. Text that is not a valid URI
        /// makes the Uri constructor throw, and GetExecutableLocation's catch absorbs that.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ToLocalFilePath(string uriText)
        {
            Uri uri = new Uri(uriText);
            return uri.LocalPath + uri.Fragment;
        }

        /// <summary>
        /// Builds the primary machine key from six slots in fixed order: system, drive, adapter,
        /// board, device and BIOS, joined by resource string 272 with no separator after the last.
        /// Each enabled slot takes bytes 3 and 11 of EmbeddedResourceDecryptor.hd over the UTF-16
        /// bytes of its identifier, and formats each byte with resource string 384. With useCached
        /// and a LicenseKey of 29 or more characters, segments come from LicenseKey through
        /// BuildKeySegments instead of hardware queries.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildPrimaryKey(bool useDrive, bool useAdapter, bool useBoard, bool useDevice, bool useSystem, bool useBios, bool useCached)
        {
            lock (InitLock)
            {
                // The 29-character minimum fits the layout that BuildKeySegments cuts: six
                // 4-character segments at offsets 0, 5, 10, 15, 20 and 25 with one separator
                // character between them, so the last ends at 25 + 4 = 29. A null or shorter cache
                // falls through to a fresh build.
                if (useCached && LicenseKey != null && LicenseKey.Length >= 29)
                {
                    return BuildKeySegments(LicenseKey, useDrive, useAdapter, useBoard, useDevice, useSystem, useBios);
                }

                string key = "";
                if (useSystem)
                {
                    // In this method the hd output is indexed up to position 15, so it must be at
                    // least 16 bytes long, or an IndexOutOfRangeException leaves the method. The
                    // lock is still released. A null identifier makes GetBytes throw in the same
                    // way.
                    byte[] systemBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetSystemId()));
                    key = systemBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + systemBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    // With the system source off, the key starts from the fixed resource string
                    // 388 instead of a computed segment, and every later filler segment is derived
                    // from it.
                    key = EmbeddedResourceDecryptor.GetString(388);
                }

                if (useDrive)
                {
                    byte[] driveBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetDriveSerial()));
                    key += driveBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    // A disabled source still produces a segment, here bytes 6 and 7 of hd over
                    // the key built so far, so each filler depends on all earlier segments.
                    // Reordering these blocks or changing an earlier segment changes every filler
                    // after it.
                    byte[] driveFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += driveFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useAdapter)
                {
                    byte[] adapterBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetAdapterMac()));
                    key += adapterBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + adapterBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    // Each slot uses its own fixed byte pair for fillers (here 15 and 7).
                    // BuildKeySegments repeats the same pairs, so a cached rebuild and a fresh
                    // build agree on disabled slots when their earlier segments agree.
                    byte[] adapterFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += adapterFiller[15].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + adapterFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useBoard)
                {
                    byte[] boardBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBoardInfo()));
                    key += boardBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] boardFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += boardFiller[2].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardFiller[14].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useDevice)
                {
                    byte[] deviceBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetDeviceId()));
                    key += deviceBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + deviceBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] deviceFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += deviceFiller[1].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + deviceFiller[9].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                // BIOS is the last slot, so both of its bytes are appended with no trailing
                // separator.
                if (useBios)
                {
                    byte[] biosBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBiosSerial()));
                    key += biosBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                else
                {
                    byte[] biosFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += biosFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosFiller[8].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                // With all six slots built, the result is six segments and five separators, the
                // same layout the 29-character cache check expects.
                return key;
            }
        }

        /// <summary>
        /// Returns the fixed label text stored as resource string 296.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetKeyLabel()
        {
            return EmbeddedResourceDecryptor.GetString(296);
        }

        /// <summary>
        /// Returns the edition name from resource string 392. BuildKey compares it with resource
        /// string 396 to pick a key variant.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetEditionName()
        {
            return EmbeddedResourceDecryptor.GetString(392);
        }

        /// <summary>
        /// Picks the key variant by edition. A match with resource string 396 uses
        /// BuildKeyVariantA, which is cached in LicenseHolder. Any other edition uses
        /// BuildKeyVariantB, which is cached in LicenseCompany. Both are called with useCached set,
        /// so a cached string of 29 or more characters is used ahead of hardware queries.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildKey(bool useDrive, bool useAdapter, bool useBoard, bool useDevice, bool useSystem, bool useBios)
        {
            if (GetEditionName() == EmbeddedResourceDecryptor.GetString(396))
            {
                return BuildKeyVariantA(useDrive, useAdapter, useBoard, useDevice, useSystem, useBios, true);
            }

            return BuildKeyVariantB(useDrive, useAdapter, useBoard, useDevice, useSystem, useBios, true);
        }

        /// <summary>
        /// Uses the same slot order, separators and filler byte pairs as BuildPrimaryKey, but reads
        /// its cache from LicenseHolder and fills the fifth slot from GetDiskSerial. The filler
        /// indices must stay identical to those in BuildKeySegments, or cached and fresh keys
        /// differ for disabled slots.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildKeyVariantA(bool useDrive, bool useAdapter, bool useBoard, bool useDisk, bool useSystem, bool useBios, bool useCached)
        {
            lock (InitLock)
            {
                // BuildKeySegments needs at least 29 characters here to cut all six 4-character
                // segments from LicenseHolder.
                if (useCached && LicenseHolder != null && LicenseHolder.Length >= 29)
                {
                    return BuildKeySegments(LicenseHolder, useDrive, useAdapter, useBoard, useDisk, useSystem, useBios);
                }

                string key = "";
                if (useSystem)
                {
                    byte[] systemBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetSystemId()));
                    key = systemBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + systemBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    key = EmbeddedResourceDecryptor.GetString(388);
                }

                if (useDrive)
                {
                    byte[] driveBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetDriveSerial()));
                    key += driveBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] driveFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += driveFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useAdapter)
                {
                    byte[] adapterBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetAdapterMac()));
                    key += adapterBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + adapterBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] adapterFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += adapterFiller[15].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + adapterFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useBoard)
                {
                    byte[] boardBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBoardInfo()));
                    key += boardBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] boardFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += boardFiller[2].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardFiller[14].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                // The fifth slot in this variant comes from the disk serial. When it is off, bytes
                // 1 and 9 of hd over the prefix fill it, as in the other builders.
                if (useDisk)
                {
                    byte[] diskBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetDiskSerial()));
                    key += diskBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + diskBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] diskFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += diskFiller[1].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + diskFiller[9].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useBios)
                {
                    byte[] biosBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBiosSerial()));
                    key += biosBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                else
                {
                    byte[] biosFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += biosFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosFiller[8].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                return key;
            }
        }

        /// <summary>
        /// Rebuilds a key from a cached one. Enabled slots copy their 4-character segment from
        /// cachedKey at offsets 0, 5, 10, 15, 20 and 25, and disabled slots are recomputed from the
        /// prefix built so far with the builders' byte pairs. cachedKey must have at least 29
        /// characters; the callers check this, and a shorter string makes Substring throw. Example:
        /// with only useDrive off, the result is segment 0 of cachedKey, a separator, a filler from
        /// hd over that prefix, a separator, then the segments at 10, 15, 20 and 25.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildKeySegments(string cachedKey, bool useDrive, bool useAdapter, bool useBoard, bool useDevice, bool useSystem, bool useBios)
        {
            string key = "";
            if (useSystem)
            {
                // Only the segment text is copied. The cached characters at positions 4, 9, 14, 19
                // and 24 are skipped, and resource string 272 is written in their place.
                key = cachedKey.Substring(0, 4) + EmbeddedResourceDecryptor.GetString(272);
            }

            else
            {
                key = EmbeddedResourceDecryptor.GetString(388);
            }

            if (useDrive)
            {
                key = key + cachedKey.Substring(5, 4) + EmbeddedResourceDecryptor.GetString(272);
            }

            else
            {
                // This filler is computed over the rebuilt prefix, not over cachedKey, so it
                // matches a fresh build only when the earlier copied segments equal freshly
                // computed ones.
                byte[] driveFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                key += driveFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                key = key + driveFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
            }

            if (useAdapter)
            {
                key = key + cachedKey.Substring(10, 4) + EmbeddedResourceDecryptor.GetString(272);
            }

            else
            {
                byte[] adapterFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                key += adapterFiller[15].ToString(EmbeddedResourceDecryptor.GetString(384));
                key = key + adapterFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
            }

            if (useBoard)
            {
                key = key + cachedKey.Substring(15, 4) + EmbeddedResourceDecryptor.GetString(272);
            }

            else
            {
                byte[] boardFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                key += boardFiller[2].ToString(EmbeddedResourceDecryptor.GetString(384));
                key = key + boardFiller[14].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
            }

            if (useDevice)
            {
                key = key + cachedKey.Substring(20, 4) + EmbeddedResourceDecryptor.GetString(272);
            }

            else
            {
                byte[] deviceFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                key += deviceFiller[1].ToString(EmbeddedResourceDecryptor.GetString(384));
                key = key + deviceFiller[9].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
            }

            if (useBios)
            {
                // The last segment is taken from offset 25 with no trailing separator, matching
                // the fresh builders.
                key += cachedKey.Substring(25, 4);
            }

            else
            {
                byte[] biosFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                key += biosFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                key += biosFiller[8].ToString(EmbeddedResourceDecryptor.GetString(384));
            }

            return key;
        }

        /// <summary>
        /// Variant B has the same layout as the other builders, with its cache in LicenseCompany,
        /// the third slot from GetEthernetMac and the fifth from GetNetworkSerial. Its parameters
        /// have different names but keep the same positions as in BuildPrimaryKey.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildKeyVariantB(bool useDrive, bool useEthernet, bool useBoard, bool useNetwork, bool useSystem, bool useBios, bool useCached)
        {
            lock (InitLock)
            {
                if (useCached && LicenseCompany != null && LicenseCompany.Length >= 29)
                {
                    // useEthernet and useNetwork go into BuildKeySegments' adapter and device
                    // positions, so the cached segments at offsets 10 and 20 stand for them.
                    return BuildKeySegments(LicenseCompany, useDrive, useEthernet, useBoard, useNetwork, useSystem, useBios);
                }

                string key = "";
                if (useSystem)
                {
                    byte[] systemBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetSystemId()));
                    key = systemBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + systemBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    key = EmbeddedResourceDecryptor.GetString(388);
                }

                if (useDrive)
                {
                    byte[] driveBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetDriveSerial()));
                    key += driveBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] driveFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += driveFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + driveFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                // The third slot reads the Ethernet address here. When that slot is off, the same
                // 15 and 7 filler pair as the adapter slot in the other builders is used.
                if (useEthernet)
                {
                    byte[] ethernetBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetEthernetMac()));
                    key += ethernetBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + ethernetBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] ethernetFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += ethernetFiller[15].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + ethernetFiller[7].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useBoard)
                {
                    byte[] boardBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBoardInfo()));
                    key += boardBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] boardFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += boardFiller[2].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + boardFiller[14].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                // The fifth slot reads the network serial. When it is off, bytes 1 and 9 over the
                // prefix are used, matching BuildKeySegments' device position.
                if (useNetwork)
                {
                    byte[] networkBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetNetworkSerial()));
                    key += networkBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + networkBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                else
                {
                    byte[] networkFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += networkFiller[1].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key = key + networkFiller[9].ToString(EmbeddedResourceDecryptor.GetString(384)) + EmbeddedResourceDecryptor.GetString(272);
                }

                if (useBios)
                {
                    byte[] biosBytes = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(GetBiosSerial()));
                    key += biosBytes[3].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosBytes[11].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                else
                {
                    byte[] biosFiller = EmbeddedResourceDecryptor.hd(Encoding.Unicode.GetBytes(key));
                    key += biosFiller[6].ToString(EmbeddedResourceDecryptor.GetString(384));
                    key += biosFiller[8].ToString(EmbeddedResourceDecryptor.GetString(384));
                }

                // Returned while InitLock is still held, so concurrent builds or cache reads under
                // that lock wait until the whole key has been formed.
                return key;
            }
        }
    }

}
