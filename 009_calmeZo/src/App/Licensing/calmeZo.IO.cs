/*
 * Builds six-segment key strings from values such as those returned by GetDiskSerial and
 * GetBiosId, and supplies helpers for ActivationLicenseProvider that read assembly metadata, find
 * the entry assembly on disk and report messages. BuildPrimaryKey, BuildSecondaryKey and
 * BuildTertiaryKey each assemble segments in a fixed order under the shared SyncRoot lock. An
 * enabled segment takes two bytes of StringTable.bx over a source value, and a disabled one is
 * filled from the key built so far. BuildKeySegments rebuilds the same shape from a cached key of
 * at least 29 characters, and BuildSelectedKey picks the secondary or tertiary builder by
 * comparing GetModeTag with a table string. GetEntryAssemblyPath keeps its result in
 * cachedAssemblyPath, and ShowMessage tries a reflected trace hook, then a message box, then
 * WriteDiagnostic.
 */
using System;
using System.Text;
using System.Runtime.CompilerServices;
using System.Reflection;
using System.Windows.Forms;
using System.ComponentModel;
using System.IO;
using Microsoft.Win32;

namespace App.Licensing
{
    internal partial class ActivationLicenseProvider : System.ComponentModel.LicenseProvider
    {
        /// <summary>
        /// Returns a metadata string from assembly, chosen by attributeType. Each branch compares
        /// attributeType with a type resolved from a handle token. On a match it reads the first
        /// attribute of the cast kind (inherit false), or the version or simple name from GetName.
        /// A type that matches no branch gives "".
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private string GetAssemblyAttributeValue(System.Reflection.Assembly assembly, System.Type attributeType)
        {
            try
            {
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777227)))
                {
                    // Indexing [0] throws when the assembly carries no such attribute, and the
                    // catch below turns that into "" rather than an error; the same holds for
                    // every attribute branch.
                    System.Reflection.AssemblyCompanyAttribute company = (System.Reflection.AssemblyCompanyAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return company.Company.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777234)))
                {
                    System.Reflection.AssemblyCopyrightAttribute copyright = (System.Reflection.AssemblyCopyrightAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return copyright.Copyright.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777230)))
                {
                    System.Reflection.AssemblyDescriptionAttribute description = (System.Reflection.AssemblyDescriptionAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return description.Description.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777225)))
                {
                    System.Reflection.AssemblyProductAttribute product = (System.Reflection.AssemblyProductAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return product.Product.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777229)))
                {
                    System.Reflection.AssemblyTitleAttribute title = (System.Reflection.AssemblyTitleAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return title.Title.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777228)))
                {
                    System.Reflection.AssemblyTrademarkAttribute trademark = (System.Reflection.AssemblyTrademarkAttribute)assembly.GetCustomAttributes(attributeType, false)[0];
                    return trademark.Trademark.ToString();
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777361)))
                {
                    System.Version version = assembly.GetName().Version;
                    // Two StringTable strings are removed from the version text before it is
                    // returned, so the result can be shorter than Version.ToString().
                    return version.ToString().Replace(StringTable.cb(148), "").Replace(StringTable.cb(152), "");
                }
                if (attributeType == System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777297)))
                {

                    // GetName().Name is the simple assembly name, without version, culture or key
                    // token.
                    return assembly.GetName().Name;
                }
            }
            catch
            {
                // A failure and the no-match case below both yield "", so a caller cannot tell a
                // missing attribute from an unrecognised type.
                return "";
            }

            return "";

        }
        /// <summary>
        /// Delivers message through the first channel that works: a member on a type marked with
        /// Markers.TraceAttribute, else a message box, else WriteDiagnostic. The outer catch
        /// swallows every exception, so this method never throws to its caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void ShowMessage(string message)
        {
            try
            {
                try
                {
                    // Only types in the assembly that defines the type resolved from this token
                    // are searched. GetTypes can throw when some types fail to load, and the empty
                    // catch below then moves straight on to the message box.
                    System.Type[] types = System.Type.GetTypeFromHandle(f.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554450)).Assembly.GetTypes();
                    for (int typeIndex = 0; typeIndex < types.Length; typeIndex++)
                    {
                        foreach (object attribute in types[typeIndex].GetCustomAttributes(false))
                        {
                            // The attribute is matched by full type name rather than by type, so
                            // the marker class need not be referenced at compile time.
                            if (attribute.GetType().FullName == "Markers.TraceAttribute")
                            {
                                System.Type traceType = types[typeIndex];
                                string methodName = StringTable.cb(156);
                                System.Reflection.BindingFlags flags = System.Reflection.BindingFlags.InvokeMethod;
                                object[] args = new object[1];
                                args[0] = message;
                                // The target is null, so the member named by StringTable.cb(156)
                                // is invoked without an instance, with message as its single
                                // argument. The return stops the search at the first marked type
                                // and skips the message box; if the call throws, control falls to
                                // the message box instead.
                                traceType.InvokeMember(methodName, flags, null, null, args);
                                return;
                            }
                        }
                    }
                }
                catch
                {

                }
                // Reached when no type carries the marker or when the trace call failed.
                try
                {
                    System.Windows.Forms.MessageBox.Show(message);
                }
                catch
                {
                    // Reached only when MessageBox.Show throws, for example without an interactive
                    // desktop; the message is wrapped between two table strings.
                    WriteDiagnostic(StringTable.cb(160) + message + StringTable.cb(164));
                }
            }
            catch
            {
            }

        }

        /// <summary>
        /// Receives the wrapped text from ShowMessage when no message box could be shown.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static void WriteDiagnostic(string message)
        {
        }
        /// <summary>
        /// Returns the entry assembly's location, computing it once and keeping it in
        /// cachedAssemblyPath. Any exception returns "" without setting the cache, so a later call
        /// tries again.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetEntryAssemblyPath()
        {
            try
            {
                if (cachedAssemblyPath == null)
                {
                    // GetEntryAssembly returns null when the process was started from unmanaged
                    // code, which is why the module-file-name route exists.
                    System.Reflection.Assembly entryAssembly = System.Reflection.Assembly.GetEntryAssembly();
                    if (entryAssembly == null)
                    {

                        try
                        {
                            // The buffer is created with capacity 260 and that capacity is passed
                            // as its size; IntPtr.Zero is passed as the module handle, and
                            // GetFullPath normalises whatever text comes back.
                            System.Text.StringBuilder buffer = new System.Text.StringBuilder(260);
                            GetModuleFileName(System.IntPtr.Zero, buffer, buffer.Capacity);
                            cachedAssemblyPath = System.IO.Path.GetFullPath(buffer.ToString());
                        }
                        catch
                        {
                            string codeBase = entryAssembly.EscapedCodeBase;
                            System.Uri uri = new System.Uri(codeBase);
                            if (uri.Scheme == StringTable.cb(168))
                            {
                                cachedAssemblyPath = ConvertUriToPath(codeBase);
                            }
                            else
                            {
                                cachedAssemblyPath = uri.ToString();
                            }
                        }

                    }
                    else
                    {
                        // EscapedCodeBase is a URI; when its scheme equals StringTable.cb(168) it
                        // is converted to a local path, otherwise the URI text itself is cached.
                        string entryCodeBase = entryAssembly.EscapedCodeBase;
                        System.Uri entryUri = new System.Uri(entryCodeBase);
                        if (entryUri.Scheme == StringTable.cb(168))
                        {
                            cachedAssemblyPath = ConvertUriToPath(entryCodeBase);
                        }
                        else
                        {
                            cachedAssemblyPath = entryUri.ToString();
                        }

                    }
                }
                // Once set, later calls return this value without touching reflection again.
                return cachedAssemblyPath;
            }
            catch
            {

                return "";
            }
        }

        /// <summary>
        /// Turns a URI string into a local path by taking LocalPath and appending Fragment, the
        /// part after '#' that LocalPath leaves out. A malformed URI throws UriFormatException
        /// here; GetEntryAssemblyPath catches it and returns "".
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ConvertUriToPath(string uriString)
        {
            System.Uri uri = new System.Uri(uriString);
            return uri.LocalPath + uri.Fragment;
        }


        /// <summary>
        /// Builds a six-segment key under SyncRoot, so concurrent callers never interleave their
        /// work. Note the parameter order: the first flag controls segment 2 and the fifth controls
        /// segment 1. With useCache true and cachedKeyPrimary at least 29 characters long, the
        /// result comes from BuildKeySegments instead; nothing here writes cachedKeyPrimary.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildPrimaryKey(bool useSegment2, bool useSegment3, bool useSegment4, bool useSegment5, bool useSegment1, bool useSegment6, bool useCache)
        {
            lock (SyncRoot)
            {
                // 29 is the length BuildKeySegments needs, because its last read is Substring(25,
                // 4), which ends at index 28.
                if (useCache && cachedKeyPrimary != null && cachedKeyPrimary.Length >= 29)
                {
                    return BuildKeySegments(cachedKeyPrimary, useSegment2, useSegment3, useSegment4, useSegment5, useSegment1, useSegment6);
                }

                else
                {
                    string key = "";
                    if (useSegment1)
                    {
                        // Each enabled segment turns its source value into UTF-16 bytes, passes
                        // them to StringTable.bx and formats bytes 3 and 11 with
                        // StringTable.cb(172). Indices up to 15 are used across the branches, so
                        // bx must return at least 16 bytes. Otherwise IndexOutOfRangeException
                        // leaves the method, and the lock statement releases SyncRoot.
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jg()));
                        key = hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        // A disabled first segment is the fixed string StringTable.cb(176), so the
                        // key's start does not depend on any source value when segment 1 is off.
                        key = StringTable.cb(176);
                    }
                    if (useSegment2)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        // A disabled segment is derived from the key built so far, here from bytes
                        // 6 and 7, so it changes whenever any earlier segment changes. With all
                        // six flags false, the whole key depends only on table strings.
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[6].ToString(StringTable.cb(172));
                        key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment3)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetAdapterAddress()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        // Each disabled segment uses its own byte pair (15 and 7 here, then 2 and
                        // 14, 1 and 9, 6 and 8). BuildKeySegments repeats these pairs, so both
                        // routes produce the same filler for the same prefix.
                        key += hash[15].ToString(StringTable.cb(172));
                        key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment4)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetBiosId()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[2].ToString(StringTable.cb(172));
                        key = key + hash[14].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment5)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jk()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[1].ToString(StringTable.cb(172));
                        key = key + hash[9].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment6)
                    {
                        // The last segment gets no StringTable.cb(64) after it, so the key ends
                        // with segment text rather than with that string.
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jh()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key += hash[11].ToString(StringTable.cb(172));
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[6].ToString(StringTable.cb(172));
                        key += hash[8].ToString(StringTable.cb(172));
                    }
                    return key;
                }
            }
        }
        /// <summary>
        /// Returns the table string StringTable.cb(88) unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetPrimaryTag()
        {
            return StringTable.cb(88);
        }

        /// <summary>
        /// Returns StringTable.cb(180), which BuildSelectedKey compares with StringTable.cb(184) to
        /// choose a builder.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetModeTag()
        {
            return StringTable.cb(180);
        }
        /// <summary>
        /// Calls BuildSecondaryKey when the mode tag equals StringTable.cb(184) and
        /// BuildTertiaryKey otherwise, always with useCache true. The segment flags pass through in
        /// the same order as the builders take them: segment 2 first and segment 1 fifth.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildSelectedKey(bool useSegment2, bool useSegment3, bool useSegment4, bool useSegment5, bool useSegment1, bool useSegment6)
        {
            if (GetModeTag() == StringTable.cb(184))
            {
                return BuildSecondaryKey(useSegment2, useSegment3, useSegment4, useSegment5, useSegment1, useSegment6, true);
            }
            else
            {
                return BuildTertiaryKey(useSegment2, useSegment3, useSegment4, useSegment5, useSegment1, useSegment6, true);
            }
        }
        /// <summary>
        /// Same construction as BuildPrimaryKey, with cachedKeySecondary for the cache route;
        /// segment 5 takes its bytes from ji() rather than jk(). A change to the segment layout
        /// must be repeated in every builder and in BuildKeySegments, or cached and fresh keys stop
        /// agreeing.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildSecondaryKey(bool useSegment2, bool useSegment3, bool useSegment4, bool useSegment5, bool useSegment1, bool useSegment6, bool useCache)
        {
            lock (SyncRoot)
            {
                if (useCache && cachedKeySecondary != null && cachedKeySecondary.Length >= 29)
                {
                    return BuildKeySegments(cachedKeySecondary, useSegment2, useSegment3, useSegment4, useSegment5, useSegment1, useSegment6);
                }

                else
                {
                    string key = "";
                    if (useSegment1)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jg()));
                        key = hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        key = StringTable.cb(176);
                    }
                    if (useSegment2)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[6].ToString(StringTable.cb(172));
                        key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment3)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetAdapterAddress()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[15].ToString(StringTable.cb(172));
                        key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment4)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetBiosId()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[2].ToString(StringTable.cb(172));
                        key = key + hash[14].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment5)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(ji()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[1].ToString(StringTable.cb(172));
                        key = key + hash[9].ToString(StringTable.cb(172)) + StringTable.cb(64);
                    }
                    if (useSegment6)
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jh()));
                        key += hash[3].ToString(StringTable.cb(172));
                        key += hash[11].ToString(StringTable.cb(172));
                    }
                    else
                    {
                        byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                        key += hash[6].ToString(StringTable.cb(172));
                        key += hash[8].ToString(StringTable.cb(172));
                    }
                    return key;
                }
            }
        }

        /// <summary>
        /// Rebuilds a key from cachedKey. An enabled segment copies the four characters at offset
        /// 0, 5, 10, 15, 20 or 25, so the cached key is read as four-character segments each
        /// followed by one separating character. A disabled segment is recomputed from the prefix
        /// exactly as in the builders. Example: with all flags true, segment 3 is
        /// cachedKey.Substring(10, 4).
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildKeySegments(string cachedKey, bool useSegment2, bool useSegment3, bool useSegment4, bool useSegment5, bool useSegment1, bool useSegment6)
        {
            string key = "";
            if (useSegment1)
            {
                // Only enabled segments read cachedKey; the builders check for at least 29
                // characters before calling, so every Substring stays in range.
                key = cachedKey.Substring(0, 4) + StringTable.cb(64);
            }
            else
            {
                key = StringTable.cb(176);
            }
            if (useSegment2)
            {
                key = key + cachedKey.Substring(5, 4) + StringTable.cb(64);
            }
            else
            {
                // Filler is computed over the key assembled here from copied and fixed parts. It
                // equals the builders' filler only when the copied segments equal what the
                // builders would compute.
                byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[6].ToString(StringTable.cb(172));
                key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
            }
            if (useSegment3)
            {
                key = key + cachedKey.Substring(10, 4) + StringTable.cb(64);
            }
            else
            {
                byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[15].ToString(StringTable.cb(172));
                key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
            }
            if (useSegment4)
            {
                key = key + cachedKey.Substring(15, 4) + StringTable.cb(64);
            }
            else
            {
                byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[2].ToString(StringTable.cb(172));
                key = key + hash[14].ToString(StringTable.cb(172)) + StringTable.cb(64);
            }
            if (useSegment5)
            {
                key = key + cachedKey.Substring(20, 4) + StringTable.cb(64);
            }
            else
            {
                byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[1].ToString(StringTable.cb(172));
                key = key + hash[9].ToString(StringTable.cb(172)) + StringTable.cb(64);
            }
            if (useSegment6)
            {
                // The final copied segment gets no StringTable.cb(64) after it, matching the
                // builders' last segment.
                key += cachedKey.Substring(25, 4);
            }
            else
            {
                byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                key += hash[6].ToString(StringTable.cb(172));
                key += hash[8].ToString(StringTable.cb(172));
            }

            return key;
        }
        /// <summary>
        /// Same construction as the other builders, with cachedKeyTertiary as the cache field.
        /// Segment 3 is taken from GetMacAddress instead of GetAdapterAddress, and segment 5 from
        /// jj().
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string BuildTertiaryKey(bool useSegment2, bool useSegment3, bool useSegment4, bool useSegment5, bool useSegment1, bool useSegment6, bool useCache)
        {
            lock (SyncRoot)
            {
                if (useCache && cachedKeyTertiary != null && cachedKeyTertiary.Length >= 29)
                {
                    BuildKeySegments(cachedKeyTertiary, useSegment2, useSegment3, useSegment4, useSegment5, useSegment1, useSegment6);
                }
                string key = "";
                if (useSegment1)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jg()));
                    key = hash[3].ToString(StringTable.cb(172));
                    key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                else
                {
                    key = StringTable.cb(176);
                }
                if (useSegment2)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetDiskSerial()));
                    key += hash[3].ToString(StringTable.cb(172));
                    key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                else
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(StringTable.cb(172));
                    key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                if (useSegment3)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetMacAddress()));
                    key += hash[3].ToString(StringTable.cb(172));
                    key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                else
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[15].ToString(StringTable.cb(172));
                    key = key + hash[7].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                if (useSegment4)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(GetBiosId()));
                    key += hash[3].ToString(StringTable.cb(172));
                    key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                else
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[2].ToString(StringTable.cb(172));
                    key = key + hash[14].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                if (useSegment5)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jj()));
                    key += hash[3].ToString(StringTable.cb(172));
                    key = key + hash[11].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                else
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[1].ToString(StringTable.cb(172));
                    key = key + hash[9].ToString(StringTable.cb(172)) + StringTable.cb(64);
                }
                if (useSegment6)
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(jh()));
                    key += hash[3].ToString(StringTable.cb(172));
                    key += hash[11].ToString(StringTable.cb(172));
                }
                else
                {
                    byte[] hash = StringTable.bx(System.Text.Encoding.Unicode.GetBytes(key));
                    key += hash[6].ToString(StringTable.cb(172));
                    key += hash[8].ToString(StringTable.cb(172));
                }
                return key;

            }
        }

    }
}
