/*
 * Builds machine-bound license key strings and supplies helpers for assembly metadata, the running
 * program's path and user messages. Each of the three key composers (ComposeLicenseKey,
 * ComposeLicenseKeyAlt, ComposeLicenseKeyLegacy) runs under the shared LicenseLock. Each composer
 * turns each enabled hardware source into one key segment taken from two bytes of the array that
 * KeyValidator.jg returns. Each disabled source gets a filler segment computed from the key text
 * built so far. Each composer can instead reuse its own cached key through FormatKeySegments,
 * which copies enabled segments from the cache and rebuilds fillers the same way.
 * ComposeLicenseKeyForVariant picks between the Alt and Legacy composers by comparing two decoded
 * resource strings.
 */
namespace Licensing
{
    internal partial class ComponentLicenseProvider : System.ComponentModel.LicenseProvider
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private string GetAssemblyAttribute(System.Reflection.Assembly assembly, System.Type attributeType)
        {
            // The try also covers the [0] indexing below, which throws when the assembly lacks the
            // requested attribute.
            try
            {
                // Only the first matching branch runs, because each branch returns; the order of
                // the checks does not change the result unless two tokens resolve to the same
                // type.
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777224)))
                {
                    // inherit is false, so only attributes declared directly on the assembly are
                    // searched; if none exists, the array is empty and the index throws into the
                    // catch.
                    System.Reflection.AssemblyCompanyAttribute company = (System.Reflection.AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return company.Company.ToString();
                }
                // This branch and the four that follow repeat the same pattern, each with its own
                // attribute class and property.
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777226)))
                {
                    System.Reflection.AssemblyCopyrightAttribute copyright = (System.Reflection.AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return copyright.Copyright.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777230)))
                {
                    System.Reflection.AssemblyDescriptionAttribute description = (System.Reflection.AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return description.Description.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777229)))
                {
                    System.Reflection.AssemblyProductAttribute product = (System.Reflection.AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return product.Product.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777228)))
                {
                    System.Reflection.AssemblyTitleAttribute title = (System.Reflection.AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return title.Title.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777227)))
                {
                    System.Reflection.AssemblyTrademarkAttribute trademark = (System.Reflection.AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return trademark.Trademark.ToString();
                }
                // The version branch reads AssemblyName.Version rather than a custom attribute, so
                // it works even when no version attribute object is present.
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777351)))
                {
                    System.Version version = assembly.GetName().Version;
                    // Two decoded strings are removed from the version text in this order; each
                    // Replace removes every occurrence, not just the first. A null Version would
                    // throw here and end in the catch, returning "".
                    return version.ToString().Replace(App.Resources.KeyValidator.DecodeResourceString(108), "").Replace(App.Resources.KeyValidator.DecodeResourceString(112), "");
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777287)))
                {
                    // Returns the simple name from AssemblyName without reading any attribute.
                    return assembly.GetName().Name;
                }
            }
            catch
            {
                // Every exception in the branches above, including a failed cast or a missing
                // attribute, collapses to the same empty result.
                return "";
            }
            // Reached when attributeType matches none of the resolved types.
            return "";
        }

        /// <summary>
        /// Shows a message, first through a handler type found by attribute scan, then through a
        /// MessageBox, and finally by passing a wrapped copy to ReportError. Every stage swallows
        /// its own exceptions, and the outer catch swallows the rest, so the method never throws to
        /// its caller. A handler that throws, or finding no handler, falls through to the
        /// MessageBox stage.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ShowMessage(string message)
        {
            try
            {
                try
                {
                    // Scans every type in the assembly that contains the type resolved from this
                    // token, looking for a type that carries the marker attribute.
                    System.Type[] types = System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554465)).Assembly.GetTypes();
                    for (int i = 0; i < types.Length; i++)
                    {
                        // inherit is false, so only attributes declared directly on each type
                        // count.
                        foreach (object attribute in types[i].GetCustomAttributes(false))
                        {
                            // The match is by full type name string, not by type identity, so an
                            // attribute with that name from any assembly qualifies.
                            if (attribute.GetType().FullName == "Markers.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK")
                            {
                                // Calls a static method, named by a decoded string, on the marked
                                // type with the message as its only argument (target is null). The
                                // method returns after the first marked type found, so later
                                // marked types are never invoked.
                                types[i].InvokeMember(App.Resources.KeyValidator.DecodeResourceString(116), System.Reflection.BindingFlags.InvokeMethod, null, null, new object[] { message });
                                return;
                            }
                        }
                    }
                }
                catch
                {
                }
                // Reached when no marked type exists or when the scan or the invoked method threw.
                try
                {
                    System.Windows.Forms.MessageBox.Show(message);
                }
                catch
                {
                    // The message is wrapped between two decoded strings before it goes to
                    // ReportError.
                    ReportError(App.Resources.KeyValidator.DecodeResourceString(120) + message + App.Resources.KeyValidator.DecodeResourceString(124));
                }
            }
            catch
            {
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static void ReportError(string message)
        {
        }

        /// <summary>
        /// Returns the path of the running program and caches it in CachedAssemblyPath, so later
        /// calls skip the lookup. An exception returns "" without storing it, so the next call
        /// tries again.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private static string GetAssemblyPath()
        {
            try
            {
                // Only a null cache triggers the lookup; once any string is stored, including one
                // from a URI branch, it is returned as is.
                if (CachedAssemblyPath == null)
                {
                    // GetEntryAssembly can return null when no managed entry assembly exists,
                    // which selects the native lookup below.
                    System.Reflection.Assembly entryAssembly = System.Reflection.Assembly.GetEntryAssembly();
                    if (entryAssembly == null)
                    {
                        try
                        {
                            // The 260-character capacity matches the classic Windows MAX_PATH
                            // limit; GetModuleFileName truncates longer paths to fit the buffer.
                            System.Text.StringBuilder buffer = new System.Text.StringBuilder(260);
                            // With a zero module handle, the Windows GetModuleFileName call
                            // reports the file of the current process's executable.
                            GetModuleFileName(System.IntPtr.Zero, buffer, buffer.Capacity);
                            // GetFullPath normalizes the returned path.
                            CachedAssemblyPath = System.IO.Path.GetFullPath(buffer.ToString());
                        }
                        catch
                        {
                            string codeBase = entryAssembly.EscapedCodeBase;
                            System.Uri uri = new System.Uri(codeBase);
                            if (uri.Scheme == App.Resources.KeyValidator.DecodeResourceString(128))
                            {
                                CachedAssemblyPath = ToLocalPath(codeBase);
                            }
                            else
                            {
                                CachedAssemblyPath = uri.ToString();
                            }
                        }
                    }
                    else
                    {
                        // EscapedCodeBase gives the location as an escaped URI, so it is parsed
                        // before its scheme is checked.
                        string entryCodeBase = entryAssembly.EscapedCodeBase;
                        System.Uri entryUri = new System.Uri(entryCodeBase);
                        // For the scheme held in decoded string 128, the URI is converted to a
                        // local path. Any other scheme keeps the URI text.
                        if (entryUri.Scheme == App.Resources.KeyValidator.DecodeResourceString(128))
                        {
                            CachedAssemblyPath = ToLocalPath(entryCodeBase);
                        }
                        else
                        {
                            // Uri.ToString returns the unescaped form of the URI, not the raw
                            // EscapedCodeBase string.
                            CachedAssemblyPath = entryUri.ToString();
                        }
                    }
                }
                return CachedAssemblyPath;
            }
            catch
            {
                // An empty string signals failure to callers; CachedAssemblyPath stays null.
                return "";
            }
        }

        /// <summary>
        /// Converts a code-base URI to a local file path. LocalPath drops the fragment, so Fragment
        /// is appended to keep any text after a '#'.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ToLocalPath(string codeBase)
        {
            System.Uri uri = new System.Uri(codeBase);
            return uri.LocalPath + uri.Fragment;
        }

        /// <summary>
        /// Builds a six-segment key in the order board, disk, network, CPU, secondary and primary.
        /// Each flag chooses a hardware-derived segment or a filler. The secondary source here is
        /// GetDiskSerial2 and the network source is GetAdapterMac. useCache allows reuse of
        /// CachedKeyPrimary, which this method reads but never assigns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ComposeLicenseKey(bool useDisk, bool useNetwork, bool useCpu, bool useSecondary, bool useBoard, bool usePrimary, bool useCache)
        {
            // LicenseLock is shared with the other two composers, so only one key is being built
            // or read from a cache at a time.
            lock (LicenseLock)
            {
                // Length 29 is the minimum FormatKeySegments needs: its last Substring reads 4
                // characters starting at index 25, ending at index 28.
                if (useCache && CachedKeyPrimary != null && CachedKeyPrimary.Length >= 29)
                {
                    return FormatKeySegments(CachedKeyPrimary, useDisk, useNetwork, useCpu, useSecondary, useBoard, usePrimary);
                }
                string key = "";
                // A segment is two bytes of the jg result for the source string, each formatted
                // with decoded string 132, followed by separator string 20. The array must hold at
                // least 12 elements for index 11.
                if (useBoard)
                {
                    byte[] boardHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetBoardKey()));
                    key = boardHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + boardHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    // With the board disabled, decoded string 136 replaces the whole first segment
                    // and no separator is appended after it.
                    key = App.Resources.KeyValidator.DecodeResourceString(136);
                }
                if (useDisk)
                {
                    byte[] diskHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                    key += diskHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    // A disabled source yields a filler built from the key text so far, so the
                    // filler depends on every earlier segment and on the flags that produced them.
                    // Different byte positions per source (6/7 here) keep fillers for different
                    // slots distinct.
                    byte[] diskFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += diskFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useNetwork)
                {
                    byte[] networkHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetAdapterMac()));
                    key += networkHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    // Index 15 requires the jg result to hold at least 16 elements for filler
                    // segments.
                    byte[] networkFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += networkFiller[15].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useCpu)
                {
                    byte[] cpuHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetCpuIds()));
                    key += cpuHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    // CPU filler takes bytes 2 and 14 of the array computed over the current key
                    // text.
                    byte[] cpuFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += cpuFiller[2].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuFiller[14].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                // In this composer the secondary slot hashes GetDiskSerial2; the Alt and Legacy
                // composers use other sources for this slot.
                if (useSecondary)
                {
                    byte[] secondaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial2()));
                    key += secondaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] secondaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += secondaryFiller[1].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryFiller[9].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                // The primary segment is last, so it gets no trailing separator.
                if (usePrimary)
                {
                    byte[] primaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()));
                    key += primaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                else
                {
                    byte[] primaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    // Primary filler uses bytes 6 and 8, computed over the key text that already
                    // holds the first five segments and their separators.
                    key += primaryFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryFiller[8].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                // The returned key is not stored in CachedKeyPrimary by this method.
                return key;
            }
        }

        /// <summary>
        /// Returns the fixed decoded string at resource offset 44.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string GetLicenseMarker()
        {
            return App.Resources.KeyValidator.DecodeResourceString(44);
        }

        /// <summary>
        /// Returns the decoded string that ComposeLicenseKeyForVariant compares to choose a
        /// composer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string GetKeyVariant()
        {
            return App.Resources.KeyValidator.DecodeResourceString(140);
        }

        /// <summary>
        /// Chooses a composer by variant and always passes useCache true. A match with decoded
        /// string 144 selects ComposeLicenseKeyAlt; any other value selects
        /// ComposeLicenseKeyLegacy, and ComposeLicenseKey is not reached from here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ComposeLicenseKeyForVariant(bool useDisk, bool useNetwork, bool useCpu, bool useSecondary, bool useBoard, bool usePrimary)
        {
            if (GetKeyVariant() == App.Resources.KeyValidator.DecodeResourceString(144))
            {
                return ComposeLicenseKeyAlt(useDisk, useNetwork, useCpu, useSecondary, useBoard, usePrimary, true);
            }
            return ComposeLicenseKeyLegacy(useDisk, useNetwork, useCpu, useSecondary, useBoard, usePrimary, true);
        }

        /// <summary>
        /// Same segment layout, filler byte positions and locking as ComposeLicenseKey. It differs
        /// only in using CachedKeySecondary as its cache and GetAdapterMac2 as the secondary
        /// source.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ComposeLicenseKeyAlt(bool useDisk, bool useNetwork, bool useCpu, bool useSecondary, bool useBoard, bool usePrimary, bool useCache)
        {
            lock (LicenseLock)
            {
                // The 29-character minimum guards the fixed Substring offsets in
                // FormatKeySegments, just as in the other composers.
                if (useCache && CachedKeySecondary != null && CachedKeySecondary.Length >= 29)
                {
                    return FormatKeySegments(CachedKeySecondary, useDisk, useNetwork, useCpu, useSecondary, useBoard, usePrimary);
                }
                string key = "";
                if (useBoard)
                {
                    byte[] boardHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetBoardKey()));
                    key = boardHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + boardHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    key = App.Resources.KeyValidator.DecodeResourceString(136);
                }
                if (useDisk)
                {
                    byte[] diskHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                    key += diskHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] diskFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += diskFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useNetwork)
                {
                    byte[] networkHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetAdapterMac()));
                    key += networkHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] networkFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += networkFiller[15].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useCpu)
                {
                    byte[] cpuHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetCpuIds()));
                    key += cpuHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] cpuFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += cpuFiller[2].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuFiller[14].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useSecondary)
                {
                    // The secondary segment here comes from GetAdapterMac2, while the network
                    // segment still uses GetAdapterMac.
                    byte[] secondaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetAdapterMac2()));
                    key += secondaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] secondaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += secondaryFiller[1].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryFiller[9].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (usePrimary)
                {
                    byte[] primaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()));
                    key += primaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                else
                {
                    byte[] primaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += primaryFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryFiller[8].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                // As in the other composers, the freshly built key is returned without being
                // written to CachedKeySecondary.
                return key;
            }
        }

        /// <summary>
        /// Rebuilds a key from a cached one under the caller's lock; it takes no lock itself.
        /// Enabled slots copy 4-character segments at offsets 0, 5, 10, 15, 20 and 25, which
        /// assumes one separator character between segments. Disabled slots rebuild filler with the
        /// same byte positions as the composers, computed over the key assembled so far.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string FormatKeySegments(string cachedKey, bool useDisk, bool useNetwork, bool useCpu, bool useSecondary, bool useBoard, bool usePrimary)
        {
            string key = "";
            if (useBoard)
            {
                // The separator string 20 is appended after the copied segment, so the cached
                // key's own separator character at index 4 is not used.
                key = cachedKey.Substring(0, 4) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            else
            {
                key = App.Resources.KeyValidator.DecodeResourceString(136);
            }
            if (useDisk)
            {
                // Example: for a 29-character cached key, Substring(5, 4) copies characters 5
                // through 8, skipping the character at index 4.
                key = key + cachedKey.Substring(5, 4) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            else
            {
                // The filler is computed over the rebuilt key text, not the cached one. A slot is
                // therefore copied only when its flag is on, and a disabled earlier slot changes
                // every later filler.
                byte[] diskFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                key += diskFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                key = key + diskFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            if (useNetwork)
            {
                key = key + cachedKey.Substring(10, 4) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            else
            {
                byte[] networkFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                key += networkFiller[15].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                key = key + networkFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            if (useCpu)
            {
                key = key + cachedKey.Substring(15, 4) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            else
            {
                byte[] cpuFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                key += cpuFiller[2].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                key = key + cpuFiller[14].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            if (useSecondary)
            {
                key = key + cachedKey.Substring(20, 4) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            else
            {
                byte[] secondaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                key += secondaryFiller[1].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                key = key + secondaryFiller[9].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
            }
            if (usePrimary)
            {
                // The last segment has no separator appended, matching the composers' output
                // layout.
                key = key + cachedKey.Substring(25, 4);
            }
            else
            {
                byte[] primaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                key += primaryFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                key += primaryFiller[8].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
            }
            return key;
        }

        /// <summary>
        /// Same structure as ComposeLicenseKey but uses CachedKeyTertiary as its cache.
        /// GetNetworkAddress feeds the network slot and GetNetworkId feeds the secondary slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string ComposeLicenseKeyLegacy(bool useDisk, bool useNetwork, bool useCpu, bool useSecondary, bool useBoard, bool usePrimary, bool useCache)
        {
            lock (LicenseLock)
            {
                // Reuse needs useCache plus a non-null cached key of at least 29 characters;
                // otherwise every segment is computed fresh.
                if (useCache && CachedKeyTertiary != null && CachedKeyTertiary.Length >= 29)
                {
                    return FormatKeySegments(CachedKeyTertiary, useDisk, useNetwork, useCpu, useSecondary, useBoard, usePrimary);
                }
                string key = "";
                if (useBoard)
                {
                    byte[] boardHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetBoardKey()));
                    key = boardHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + boardHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    key = App.Resources.KeyValidator.DecodeResourceString(136);
                }
                if (useDisk)
                {
                    byte[] diskHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                    key += diskHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] diskFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += diskFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + diskFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useNetwork)
                {
                    // The network slot here hashes GetNetworkAddress instead of the adapter
                    // address used by the other two composers.
                    byte[] networkHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetNetworkAddress()));
                    key += networkHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] networkFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += networkFiller[15].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + networkFiller[7].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useCpu)
                {
                    byte[] cpuHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetCpuIds()));
                    key += cpuHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] cpuFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += cpuFiller[2].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + cpuFiller[14].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (useSecondary)
                {
                    // The secondary slot here hashes GetNetworkId.
                    byte[] secondaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetNetworkId()));
                    key += secondaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                else
                {
                    byte[] secondaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += secondaryFiller[1].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key = key + secondaryFiller[9].ToString(App.Resources.KeyValidator.DecodeResourceString(132)) + App.Resources.KeyValidator.DecodeResourceString(20);
                }
                if (usePrimary)
                {
                    byte[] primaryHash = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()));
                    key += primaryHash[3].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryHash[11].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                else
                {
                    byte[] primaryFiller = App.Resources.KeyValidator.jg(System.Text.Encoding.Unicode.GetBytes(key));
                    key += primaryFiller[6].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                    key += primaryFiller[8].ToString(App.Resources.KeyValidator.DecodeResourceString(132));
                }
                // The result is not stored in CachedKeyTertiary by this method.
                return key;
            }
        }
    }
}
