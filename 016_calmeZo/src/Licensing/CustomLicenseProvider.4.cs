/*
 * Builds hardware-bound key strings for a license provider, and supplies helpers that read
 * assembly metadata, find the running executable's path and show messages. ComposeKeyWithCache,
 * ComposeKeyFirst and ComposeKeySecond each turn up to six machine identifiers into hash-derived
 * segments joined by a separator. ComposeKeyWithCache and ComposeKeyFirst can instead return a key
 * rebuilt by ComposeKeyFromCache from a cached string of at least 29 characters. ComposeKey picks
 * ComposeKeyFirst or ComposeKeySecond by comparing GetBuildVariant with a stored string. The
 * composers serialize on the shared StateLock and read their cached values from static fields, and
 * GetExecutablePath caches its result in MachineId.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;

namespace Licensing
{
    internal partial class CustomLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Returns a text value of the assembly for the requested attribute type. It tests
        /// attributeType against types resolved from metadata tokens, one at a time, and the first
        /// match wins. Attribute branches read only the first instance that GetCustomAttributes
        /// returns, with inheritance off. The last two branches read the assembly name instead of
        /// an attribute. A type that matches no branch, or any exception, gives an empty string
        /// rather than null.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private string GetAssemblyAttribute(Assembly assembly, System.Type attributeType)
        {
            // Indexing [0] throws IndexOutOfRangeException when the assembly lacks the attribute,
            // and a null property value throws on ToString; both land in the catch below and
            // become "".
            try
            {
                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777227)))
                {
                    // Each branch casts to the attribute class whose property it reads, so each
                    // resolved token and its cast type must stay paired; a mismatch throws
                    // InvalidCastException, and the method returns "".
                    AssemblyCompanyAttribute company = (AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return company.Company.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777234)))
                {
                    AssemblyCopyrightAttribute copyright = (AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return copyright.Copyright.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777230)))
                {
                    AssemblyDescriptionAttribute description = (AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return description.Description.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777225)))
                {
                    AssemblyProductAttribute product = (AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return product.Product.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777229)))
                {
                    AssemblyTitleAttribute title = (AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return title.Title.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777228)))
                {
                    AssemblyTrademarkAttribute trademark = (AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return trademark.Trademark.ToString();
                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777487)))
                {
                    // AssemblyName.Version is null when no version is set; ToString then throws,
                    // and the catch returns "". Otherwise the two Replace calls remove every
                    // occurrence of two stored substrings from the dotted version text.
                    Version version = assembly.GetName().Version;
                    return version.ToString().Replace(Resources.EncryptedStringTable.LookupString(712), "").Replace(Resources.EncryptedStringTable.LookupString(504), "");

                }

                if (attributeType == System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(16777440)))
                {
                    // Returns the simple name from AssemblyName, without version, culture or key
                    // token.
                    return assembly.GetName().Name;
                }
            }
            catch
            {
                return "";
            }

            // Reached when attributeType matches none of the resolved types.
            return "";
        }

        /// <summary>
        /// Delivers a message through the first channel that works. It tries a static method on a
        /// type tagged with a marker attribute, then MessageBox, then ShowFallbackMessage with the
        /// message wrapped in stored prefix and suffix text. The outer catch swallows every
        /// exception, so a call never throws to its caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ShowMessage(string message)
        {
            try
            {
                try
                {
                    // Scans every type in the assembly that holds the type resolved from this
                    // token; if GetTypes throws ReflectionTypeLoadException, the handler search is
                    // abandoned and control moves on to MessageBox.
                    Type[] types = System.Type.GetTypeFromHandle(Metadata.MetadataResolver.GetTypeHandle(33554520)).Assembly.GetTypes();
                    for (int i = 0; i < types.Length; i++)
                        foreach (var attribute in types[i].GetCustomAttributes(false))
                        {
                            // The attribute is matched by its full name rather than by type
                            // identity. The first type found in GetTypes order that carries such
                            // an attribute is used, and later ones are ignored.
                            if (attribute.GetType().FullName == "App.Licensing.Tags.TagAttribute")
                            {
                                Type type = types[i];
                                var methodName = Resources.EncryptedStringTable.LookupString(716);
                                var bindingFlags = BindingFlags.InvokeMethod;
                                var defaultBinder = (Binder)null;
                                var target = (object)null;
                                var invokeAttr = bindingFlags;
                                object[] args = { message };
                                // A null target makes InvokeMember call a static member, with the
                                // message as its only argument. If the member is missing or
                                // throws, the empty catch below falls through to MessageBox, so
                                // the message is still shown.
                                type.InvokeMember(methodName, invokeAttr, defaultBinder, target, args);
                                // Returning here skips MessageBox, so a handler that succeeds
                                // fully replaces the dialog.
                                return;
                            }
                        }
                }
                catch
                {
                }

                try
                {
                    MessageBox.Show(message);
                }
                catch
                {
                    // Reached only when MessageBox itself throws, for example in a process that
                    // cannot show UI; the text passed on is the message between two stored
                    // strings.
                    ShowFallbackMessage(Resources.EncryptedStringTable.LookupString(720) + message + Resources.EncryptedStringTable.LookupString(724));
                }
            }
            catch
            {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ShowFallbackMessage(string message)
        {
        }

        /// <summary>
        /// Finds the full path of the running executable and caches it in MachineId, so later calls
        /// return the stored value without reflection. Any exception returns "" and leaves
        /// MachineId null, so the next call tries again.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetExecutablePath()
        {
            try
            {
                // A non-null MachineId means an earlier call succeeded, so the lookup below runs
                // until one call succeeds and never after.
                if (MachineId == null)
                {
                    Assembly entryAssembly = System.Reflection.Assembly.GetEntryAssembly();
                    // GetEntryAssembly returns null when the process was started from unmanaged
                    // code, so the path is read from the process module instead.
                    if (entryAssembly == null)
                    {
                        try
                        {
                            StringBuilder fileName = new StringBuilder(260);
                            // An IntPtr.Zero module handle asks Windows for the executable file of
                            // the current process. A path longer than the 260-character buffer
                            // comes back truncated.
                            GetModuleFileName(IntPtr.Zero, fileName, fileName.Capacity);
                            MachineId = Path.GetFullPath(fileName.ToString());
                        }
                        catch
                        {
                            string codeBase = entryAssembly.EscapedCodeBase;
                            Uri uri = new Uri(codeBase);
                            if (uri.Scheme == Resources.EncryptedStringTable.LookupString(728))
                                MachineId = UriToLocalPath(codeBase);
                            else
                                MachineId = uri.ToString();
                        }
                    }
                    else
                    {
                        // EscapedCodeBase is the assembly's load location as an escaped URI. When
                        // its scheme equals the stored one, UriToLocalPath turns it into a
                        // file-system path; otherwise the URI text itself is cached.
                        string codeBase = entryAssembly.EscapedCodeBase;
                        Uri uri = new Uri(codeBase);
                        // Uri.Scheme is always lowercase and == compares ordinally, so a match
                        // needs the stored string in lowercase.
                        if (uri.Scheme == Resources.EncryptedStringTable.LookupString(728))
                            MachineId = UriToLocalPath(codeBase);
                        else
                            MachineId = uri.ToString();
                    }
                }
                return MachineId;
            }
            catch
            {
                return "";
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string UriToLocalPath(string uriString)
        {
            Uri uri = new Uri(uriString);
            return uri.LocalPath + uri.Fragment;
        }

        /// <summary>
        /// Builds a six-segment key from, in order, the composite hardware id, management serial,
        /// adapter MAC, composite serial, boot device name and board serial. Each flag chooses
        /// whether its segment comes from the machine or is filler. With useCache set and ServerUrl
        /// holding at least 29 characters, the key is rebuilt from ServerUrl instead. All of this
        /// runs under StateLock, so concurrent callers get one cache check and one composition at a
        /// time.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComposeKeyWithCache(bool includeManagementSerial, bool includeMacAddress, bool includeCompositeSerial, bool includeBootDevice, bool includeHardwareId, bool includeBoardSerial, bool useCache)
        {
            lock (StateLock)
            {
                // 29 matches the layout ComposeKeyFromCache slices: six 4-character fields at
                // offsets 0, 5, 10, 15, 20 and 25, the last ending at 29. A shorter string would
                // make Substring throw.
                if (useCache && ServerUrl != null && ServerUrl.Length >= 29)
                    return ComposeKeyFromCache(ServerUrl, includeManagementSerial, includeMacAddress, includeCompositeSerial, includeBootDevice, includeHardwareId, includeBoardSerial);

                string key = "";

                if (includeHardwareId)
                {
                    // An included segment hashes the identifier's UTF-16 bytes with ph, formats
                    // bytes 3 and 11 with the stored format string and appends the separator.
                    // Every included segment uses this same byte pair.
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()));
                    key = hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    // An excluded first segment is a fixed stored string with no separator
                    // appended here, so the fillers that hash the key so far start from the same
                    // value on every machine.
                    key = Resources.EncryptedStringTable.LookupString(736);
                }

                if (includeManagementSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadManagementSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    // Filler segments hash the key built so far, not a machine value, and each
                    // position takes its own byte pair (6 and 7 here). Because they depend on
                    // every earlier segment, a change to any earlier source or flag changes every
                    // later filler too.
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeMacAddress)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadAdapterMacAddress()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    // Index 15 needs ph to return at least 16 bytes; a shorter result throws
                    // IndexOutOfRangeException, which nothing here catches.
                    key += hash[15].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeCompositeSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadCompositeSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[2].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[14].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeBootDevice)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetBootDeviceName()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[1].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[9].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                // The final segment gets no trailing separator, so the key ends on formatted hash
                // bytes.
                if (includeBoardSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetBoardSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732));
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[8].ToString(Resources.EncryptedStringTable.LookupString(732));
                }

                return key;
            }
        }

        /// <summary>
        /// Returns a stored string with no other logic.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetKeyPrefix()
        {
            return Resources.EncryptedStringTable.LookupString(648);
        }

        /// <summary>
        /// Returns the stored string that ComposeKey compares to select a composer.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetBuildVariant()
        {
            return Resources.EncryptedStringTable.LookupString(740);
        }

        /// <summary>
        /// Chooses ComposeKeyFirst when the build variant equals a second stored string, and
        /// ComposeKeySecond otherwise, in both cases with useCache true. Both sides of the
        /// comparison are fixed strings, so every call takes the same branch. The six flags pass
        /// through in the same order.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComposeKey(bool includeManagementSerial, bool includeMacAddress, bool includeCompositeSerial, bool includeAdapter, bool includeHardwareId, bool includeBoardSerial)
        {
            if (GetBuildVariant() == Resources.EncryptedStringTable.LookupString(744))
                return ComposeKeyFirst(includeManagementSerial, includeMacAddress, includeCompositeSerial, includeAdapter, includeHardwareId, includeBoardSerial, true);
            return ComposeKeySecond(includeManagementSerial, includeMacAddress, includeCompositeSerial, includeAdapter, includeHardwareId, includeBoardSerial, true);
        }

        /// <summary>
        /// Follows the same segment order, byte pairs and filler rules as ComposeKeyWithCache, with
        /// two differences: the cached string is ClientId, and the fifth segment hashes
        /// GetAdapterMacAddress instead of the boot device name. Because the byte pairs match those
        /// in ComposeKeyFromCache, a rebuilt key lines up with a live one.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComposeKeyFirst(bool includeManagementSerial, bool includeMacAddress, bool includeCompositeSerial, bool includeAdapter, bool includeHardwareId, bool includeBoardSerial, bool useCache)
        {
            lock (StateLock)
            {
                // ClientId needs at least 29 characters for the rebuild; a null or shorter value
                // falls through to live hardware reads.
                if (useCache && ClientId != null && ClientId.Length >= 29)
                    return ComposeKeyFromCache(ClientId, includeManagementSerial, includeMacAddress, includeCompositeSerial, includeAdapter, includeHardwareId, includeBoardSerial);
                string key = "";

                // Identifier reads run while StateLock is held, so a slow query delays every other
                // caller waiting on the lock.
                if (includeHardwareId)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()));
                    key = hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    key = Resources.EncryptedStringTable.LookupString(736);
                }

                if (includeManagementSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadManagementSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeMacAddress)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadAdapterMacAddress()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[15].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeCompositeSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadCompositeSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[2].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[14].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeAdapter)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacAddress()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[1].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[9].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeBoardSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetBoardSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732));
                }
                else
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[8].ToString(Resources.EncryptedStringTable.LookupString(732));
                }

                return key;
            }
        }

        /// <summary>
        /// Rebuilds a key from a cached string. An included segment copies its 4-character slice
        /// from cachedKey, and an excluded one is computed with the same stored string or hash byte
        /// pair the live composers use. Since fillers hash the key built so far, cached slices
        /// equal to the live segments give the same result as a live composition with the same
        /// flags. Callers must pass at least 29 characters. This method takes no lock, and the
        /// composers call it while holding StateLock.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComposeKeyFromCache(string cachedKey, bool includeManagementSerial, bool includeMacAddress, bool includeCompositeSerial, bool includeDevice, bool includeHardwareId, bool includeBoardSerial)
        {
            string key = "";

            if (includeHardwareId)
            {
                // Slices start at a stride of five (0, 5, 10, 15, 20, 25), skipping the character
                // between fields. The cached key's own separators are not copied; the stored
                // separator is appended instead. For "AAAA?BBBB?CCCC?DDDD?EEEE?FFFF" with all
                // flags set, the result is AAAA, BBBB and so on up to FFFF, joined by the stored
                // separator.
                key += cachedKey.Substring(0, 4) + Resources.EncryptedStringTable.LookupString(36);
            }
            else
            {
                key = Resources.EncryptedStringTable.LookupString(736);
            }

            if (includeManagementSerial)
            {
                key += cachedKey.Substring(5, 4) + Resources.EncryptedStringTable.LookupString(36);
            }
            else
            {
                // At this step key is either the first slice plus separator or the fixed stored
                // string, and the filler hashes exactly that, as the live composers do at the same
                // step.
                byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
            }

            if (includeMacAddress)
            {
                key += cachedKey.Substring(10, 4) + Resources.EncryptedStringTable.LookupString(36);
            }
            else
            {
                byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[15].ToString(Resources.EncryptedStringTable.LookupString(732));
                key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
            }

            if (includeCompositeSerial)
            {
                key += cachedKey.Substring(15, 4) + Resources.EncryptedStringTable.LookupString(36);
            }
            else
            {
                byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[2].ToString(Resources.EncryptedStringTable.LookupString(732));
                key += hash[14].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
            }

            if (includeDevice)
            {
                key += cachedKey.Substring(20, 4) + Resources.EncryptedStringTable.LookupString(36);
            }
            else
            {
                byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[1].ToString(Resources.EncryptedStringTable.LookupString(732));
                key += hash[9].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
            }

            if (includeBoardSerial)
            {
                // The last slice ends at index 29 and gets no separator, so any characters of
                // cachedKey past index 29 are ignored.
                key += cachedKey.Substring(25, 4);
            }
            else
            {
                byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                key += hash[8].ToString(Resources.EncryptedStringTable.LookupString(732));
            }

            return key;
        }

        /// <summary>
        /// Uses the same layout and filler rules as ComposeKeyFirst, but the MAC segment reads
        /// ReadPrimaryMacAddress, the fifth segment reads GetAdapterMacByName and the cache field
        /// checked is UserName. key is declared outside the lock and returned after the lock is
        /// released.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ComposeKeySecond(bool includeManagementSerial, bool includeMacAddress, bool includeCompositeSerial, bool includeAdapter, bool includeHardwareId, bool includeBoardSerial, bool useCache)
        {
            string key;

            lock (StateLock)
            {
                if (useCache && UserName != null && UserName.Length >= 29)
                    ComposeKeyFromCache(UserName, includeManagementSerial, includeMacAddress, includeCompositeSerial, includeAdapter, includeHardwareId, includeBoardSerial);
                key = "";

                // With the hardware flag set, the first segment comes from hashing
                // GetCompositeHardwareId, exactly as in the other composers, so the three keep the
                // same first field for the same machine.
                if (includeHardwareId)
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()));
                    key = hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    key = Resources.EncryptedStringTable.LookupString(736);
                }

                if (includeManagementSerial)
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadManagementSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeMacAddress)
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadPrimaryMacAddress()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[15].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[7].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeCompositeSerial)
                {
                    byte[] hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(ReadCompositeSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[2].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[14].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeAdapter)
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacByName()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }
                else
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[1].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[9].ToString(Resources.EncryptedStringTable.LookupString(732)) + Resources.EncryptedStringTable.LookupString(36);
                }

                if (includeBoardSerial)
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(GetBoardSerial()));
                    key += hash[3].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[11].ToString(Resources.EncryptedStringTable.LookupString(732));
                }
                else
                {
                    var hash = Resources.EncryptedStringTable.ph(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(Resources.EncryptedStringTable.LookupString(732));
                    key += hash[8].ToString(Resources.EncryptedStringTable.LookupString(732));
                }
            }

            return key;
        }
    }
}
