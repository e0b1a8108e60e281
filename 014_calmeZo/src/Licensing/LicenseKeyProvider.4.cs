/*
 * Reads machine identifiers from WMI and from a native adapter-info call, and holds the license
 * record format and the license settings defaults. Each hardware reader caches its result in a
 * static field and sets its loaded flag before querying, so a failed or empty lookup still yields
 * "" on later calls without querying again. LicenseData writes its fields as alternating key and
 * value text, encrypts it in CBC mode with a caller-supplied key and IV, and Base64-encodes it;
 * TryLoad reverses those steps and parses the pairs back. LicenseFieldNames supplies every key
 * string from the embedded string table in its static constructor, so keys are ready before
 * LicenseData first compares or writes them. LicenseSettings holds default option values and
 * checks a length-prefixed signature blob against an RSA key built from embedded XML.
 */
using System;

namespace Licensing
{
    internal partial class LicenseKeyProvider : System.ComponentModel.LicenseProvider
    {
        /// <summary>
        /// Returns one WMI property value, fetched through QueryWmiProperty with a class and
        /// property name taken from the string table, and caches it for the life of the process.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static string ReadBiosSerial()
        {
            if (!biosSerialLoaded)
            {
                try
                {
                    // The flag is set before the query runs, so a query that throws is not
                    // retried: this call and every later one return "".
                    biosSerialLoaded = true;
                    cachedBiosSerial = QueryWmiProperty(Resources.EmbeddedStringReader.GetString(244),
                        Resources.EmbeddedStringReader.GetString(196));
                }
                catch
                {
                    // Any exception from the lookup becomes "", so callers never see a null or an
                    // exception from this method.
                    cachedBiosSerial = "";
                }
            }
            return cachedBiosSerial;
        }

        /// <summary>
        /// Two-pass WMI lookup. The first query collects an identifying value from each object that
        /// passes a filter. The second query looks for objects carrying the same identifier and
        /// returns the first usable value of a further property, trimmed. The result is cached
        /// after the first call, whether or not a value was found.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static string ReadDiskSerial()
        {
            if (diskSerialLoaded)
                return cachedDiskSerial;

            // The cache is cleared and marked loaded before the queries, so the early-return path
            // only ever sees a finished result or "".
            diskSerialLoaded = true;
            cachedDiskSerial = "";

            try
            {
                // Holds the identifiers gathered in the first pass, in WMI enumeration order, and
                // that order decides which match wins later.
                System.Collections.ArrayList macAddresses = new System.Collections.ArrayList();
                System.Management.ManagementObjectSearcher mos =
                    new System.Management.ManagementObjectSearcher(Resources.EmbeddedStringReader.GetString(248));
                foreach (System.Management.ManagementObject mo in mos.Get())
                {
                    // Both properties must be present. An object missing either one is left out
                    // rather than causing a null dereference.
                    if (mo[Resources.EmbeddedStringReader.GetString(252)] != null && mo[Resources.EmbeddedStringReader.GetString(256)] != null)
                    {
                        // Objects whose property 256 equals either of the two excluded strings are
                        // not collected, so they can never supply the result.
                        if (mo[Resources.EmbeddedStringReader.GetString(256)].ToString() != Resources.EmbeddedStringReader.GetString(260)
                            && mo[Resources.EmbeddedStringReader.GetString(256)].ToString() != Resources.EmbeddedStringReader.GetString(264)
                        )
                        {
                            macAddresses.Add(mo[Resources.EmbeddedStringReader.GetString(252)].ToString());
                        }
                    }
                }

                mos = new System.Management.ManagementObjectSearcher(Resources.EmbeddedStringReader.GetString(268));
                
                // The collection is fetched once and enumerated again for each collected
                // identifier. The second query's objects are therefore scanned in full up to N
                // times for N identifiers.
                System.Management.ManagementObjectCollection moc_0 = mos.Get();
                foreach (string mac_0 in macAddresses)
                {
                    foreach (System.Management.ManagementObject mo in moc_0)
                    {
                        if (mo[Resources.EmbeddedStringReader.GetString(272)] != null)
                        {
                            string mostMac =
                                mo[Resources.EmbeddedStringReader.GetString(272)].ToString();
                            // Property 196 must be non-null here. A non-null value can still be
                            // empty or start with the control character, and the checks below
                            // reject those.
                            if (mostMac == mac_0
                                && mo[Resources.EmbeddedStringReader.GetString(196)] != null
                            )
                            {
                                object MACAddress =
                                    mo[Resources.EmbeddedStringReader.GetString(196)];
                                bool skipCondition =
                                    MACAddress == null
                                    || MACAddress.ToString()
                                    == string.Empty
                                    || MACAddress.ToString()[0]
                                    == '\u001f';
                                // The break leaves only the inner loop, so a rejected value ends
                                // the search for this identifier and the scan moves on to the next
                                // collected identifier.
                                if (skipCondition == true)
                                {
                                    // Skip it

                                    break;
                                }
                                else
                                {
                                    // The trimmed value is stored in the cache before it is
                                    // returned, so later calls get the same string through the
                                    // early return.
                                    cachedDiskSerial = MACAddress.ToString()
                                        .Trim();

                                    string retVal = cachedDiskSerial;

                                    return retVal;
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
                // Any WMI failure ends the search with an empty cache. The early return then gives
                // "" on later calls.
                cachedDiskSerial = "";
            }
            // Reached when no identifier had an acceptable match. cachedDiskSerial stays "" from
            // the reset above.
            return "";
        }

        /// <summary>
        /// Uses the same two-pass lookup as ReadDiskSerial, but takes the returned value from the
        /// first query's objects. The second query only confirms that an object with the same
        /// identifier exists. The result is cached after the first call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static string ReadDriveSerial()
        {
            if (driveSerialLoaded)
                return cachedDriveSerial;

            driveSerialLoaded = true;
            cachedDriveSerial = "";

            try
            {
                System.Collections.ArrayList macAddresses =
                    new System.Collections.ArrayList();
                // Maps each collected identifier to the trimmed property 196 from the first query.
                // If two objects share an identifier, the later one overwrites the earlier entry.
                System.Collections
                    .Generic.Dictionary<string, string>
                    macToName =
                    new System.Collections
                        .Generic.Dictionary<string, string>();
                System.Management.ManagementObjectSearcher mos =
                    new System.Management.ManagementObjectSearcher(
                        Resources.EmbeddedStringReader.GetString(248)
                    );

                foreach (
                    System.Management.ManagementObject mo in mos
                        .Get()
                )
                {
                    if (
                        mo[Resources.EmbeddedStringReader.GetString(252)] != null
                        && mo[Resources.EmbeddedStringReader.GetString(256)]
                        != null
                    )
                    {
                        if (
                            mo[Resources.EmbeddedStringReader.GetString(256)].ToString()
                            != Resources.EmbeddedStringReader.GetString(260)
                            && mo[Resources.EmbeddedStringReader.GetString(256)].ToString()
                            != Resources.EmbeddedStringReader.GetString(264)
                        )
                        {
                            macAddresses.Add(
                                mo[Resources.EmbeddedStringReader.GetString(252)].ToString()
                            );
                            // Only non-blank values are recorded. An identifier whose value is
                            // null or whitespace is still collected but has no map entry, so it
                            // can never be returned.
                            if (
                                mo[Resources.EmbeddedStringReader.GetString(196)] != null
                                && mo[Resources.EmbeddedStringReader.GetString(196)]
                                    .ToString()
                                    .Trim()
                                    .Length > 0
                            )
                            {
                                macToName[
                                    mo[Resources.EmbeddedStringReader.GetString(252)]
                                        .ToString()
                                ] =
                                    mo[Resources.EmbeddedStringReader.GetString(196)]
                                        .ToString()
                                        .Trim();
                            }
                        }
                    }
                }

                mos =
                    new System.Management.ManagementObjectSearcher(
                        Resources.EmbeddedStringReader.GetString(268)
                    );

                System.Management.ManagementObjectCollection
                    moc_0 = mos.Get();
                foreach (string mac_0 in
                    macAddresses)
                {
                    foreach (
                        System.Management.ManagementObject
                            mo in moc_0
                    )
                    {
                        if (mo[Resources.EmbeddedStringReader.GetString(272)] != null)
                        {
                            string mostMac =
                                mo[Resources.EmbeddedStringReader.GetString(272)]
                                    .ToString();
                            // A match needs both an equal identifier and an entry in the map. The
                            // returned string comes from the map, not from the second query's
                            // object.
                            if (
                                mostMac == mac_0
                                && macToName.ContainsKey(
                                    mostMac
                                )
                            )
                            {
                                cachedDriveSerial = macToName[mostMac];
                                return cachedDriveSerial;
                            }
                        }
                    }
                }
            }
            catch
            {
            }
            // Reached when nothing matched or when any exception was swallowed above. In both
            // cases the cache holds "" and later calls return it directly.
            return "";
        }

        /// <summary>
        /// Scans the instances of one WMI class for the first usable value of property 280. It
        /// rejects values containing the string 284 and instances whose property 256 equals either
        /// excluded string. It keeps only the text after the last backslash and caches that result
        /// for the process.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static string ReadDeviceName()
        {
            if (!deviceNameLoaded)
            {
                // Marked loaded before the scan, so a failure is cached as "" and not retried.
                deviceNameLoaded = true;
                try
                {
                    string deviceName = string.Empty;
                    System.Management.ManagementClass mc_0 =
                        new System.Management.ManagementClass(Resources.EmbeddedStringReader.GetString(276));
                    System.Management.ManagementObjectCollection moc_0 = mc_0.GetInstances();
                    foreach (System.Management.ManagementObject mo_0 in moc_0)
                    {
                        // Each instance has its own try block. An exception while reading one
                        // instance skips only that instance, and the scan goes on with the next
                        // one.
                        try
                        {
                            // Once deviceName holds an accepted value the loop breaks, so this
                            // emptiness check only matters for instances that were reset to "" by
                            // the filters below.
                            if (deviceName == string.Empty &&
                                mo_0.Properties[Resources.EmbeddedStringReader.GetString(280)] != null &&
                                mo_0.Properties[Resources.EmbeddedStringReader.GetString(280)].Value != null)
                            {
                                deviceName = mo_0.Properties[Resources.EmbeddedStringReader.GetString(280)].Value.ToString();

                                // A value containing the string 284 is discarded, and the scan
                                // continues with the next instance.
                                if (deviceName.Length > 0 &&
                                    deviceName.IndexOf(Resources.EmbeddedStringReader.GetString(284)) >= 0)
                                {
                                    deviceName = "";
                                }

                                // Even when the value passed the text filter, an instance whose
                                // property 256 equals either excluded string is discarded.
                                if (mo_0.Properties[Resources.EmbeddedStringReader.GetString(256)] != null &&
                                    mo_0.Properties[Resources.EmbeddedStringReader.GetString(256)].Value != null)
                                {
                                    if (mo_0.Properties[Resources.EmbeddedStringReader.GetString(256)].Value.ToString() == Resources.EmbeddedStringReader.GetString(260))
                                        deviceName = "";

                                    if (mo_0.Properties[Resources.EmbeddedStringReader.GetString(256)].Value.ToString() == Resources.EmbeddedStringReader.GetString(264))
                                        deviceName = "";
                                }

                                // An empty result keeps the scan going. A non-empty one stops it
                                // at the first accepted instance in enumeration order.
                                if (deviceName.Length == 0)
                                {
                                    deviceName = string.Empty;
                                }
                                else
                                {
                                    break;
                                }
                            }
                        }
                        catch
                        {
                        }
                    }

                    if (deviceName == string.Empty)
                    {
                        deviceName = "";
                    }

                    cachedDeviceName = deviceName;
                    if (cachedDeviceName.Length > 0)
                    {
                        // Keeps only the last backslash-separated segment. "A\B\C" becomes "C",
                        // and a value without a backslash is kept whole. Split always returns at
                        // least one element, so the index is in range.
                        string[] parts = cachedDeviceName.Split(new char[] { '\\' });
                        cachedDeviceName = parts[parts.Length - 1];
                    }
                }
                catch
                {
                    cachedDeviceName = "";
                }
            }
            return cachedDeviceName;
        }

        /// <summary>
        /// Builds a processor identifier by joining four properties read from one WMI instance
        /// collection. The result is cached after the first call, and any failure is cached as "".
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static string ReadCpuId()
        {
            if (!cpuIdLoaded)
            {
                try
                {
                    cpuIdLoaded = true;
                    System.Management.ManagementObjectCollection moc_0 =
                        GetWmiInstances(Resources.EmbeddedStringReader.GetString(228));
                    // The four values are joined with no separator. For example, "AB" + "" + "C" +
                    // "D" gives "ABCD", the same result as "A" + "B" + "C" + "D", so different
                    // part splits can produce the same identifier.
                    cachedCpuId =
                        ReadWmiProperty(moc_0, Resources.EmbeddedStringReader.GetString(192)) +
                        ReadWmiProperty(moc_0, Resources.EmbeddedStringReader.GetString(232)) +
                        ReadWmiProperty(moc_0, Resources.EmbeddedStringReader.GetString(236)) +
                        ReadWmiProperty(moc_0, Resources.EmbeddedStringReader.GetString(240))
                        ;
                }
                catch
                {
                    cachedCpuId = "";
                }
            }
            return cachedCpuId;
        }

        /// <summary>
        /// Calls GetAdaptersInfo into unmanaged memory and formats the address bytes of the first
        /// returned entry into one string. Unlike the WMI readers it is not cached, so every call
        /// goes back to the native API.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        internal static string GetMacAddress()
        {
            string macAddress = string.Empty;
            try
            {
                // The first attempt uses a buffer exactly one MacAddressTable in size. The API
                // writes a needed size back through bufferSize.
                long bufferSize = System.Runtime.InteropServices.Marshal.SizeOf(typeof(MacAddressTable));
                IntPtr buffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(new IntPtr(bufferSize));
                int result = GetAdaptersInfo(buffer, ref bufferSize);
                // On result 111 the buffer is resized to the size the first call wrote into
                // bufferSize, and the call is repeated once. Any other nonzero result skips
                // parsing.
                if (result == 111)
                {
                    buffer = System.Runtime.InteropServices.Marshal.ReAllocHGlobal(buffer, new IntPtr(bufferSize));
                    result = GetAdaptersInfo(buffer, ref bufferSize);
                }
                if (result == 0)
                {
                    // Only the structure at the start of the buffer is marshalled, so only the
                    // first entry's address is used even when more data follows it.
                    MacAddressTable table = (MacAddressTable)System.Runtime.InteropServices.Marshal.PtrToStructure(buffer, typeof(MacAddressTable));
                    // Appends each of the first AddressLength bytes, formatted with string-table
                    // entry 140. With AddressLength 6, six formatted bytes are concatenated in
                    // order.
                    for (int i = 0; i < table.AddressLength; i++)
                    {
                        macAddress += table.Address[i].ToString(Resources.EmbeddedStringReader.GetString(140));
                    }
                    // The buffer is freed on both the success and failure branches after the
                    // native call, because unmanaged memory is not collected by the garbage
                    // collector.
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(buffer);
                }
                else
                {
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(buffer);
                }
            }
            catch
            {
            }
            // An empty result, whether no data or a swallowed exception, is returned as "".
            if (macAddress == string.Empty)
            {
                macAddress = "";
            }
            return macAddress;
        }

        private uint licenseVersion = 1;

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public LicenseKeyProvider() {}

        /// <summary>
        /// These six methods return fixed constants and read no state, so every call gives the same
        /// answer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsAlwaysValid()
        {
            return true;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsNeverValid()
        {
            return false;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsAlwaysActive()
        {
            return true;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsNeverActive()
        {
            return false;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsAlwaysEnabled()
        {
            return true;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        static internal bool IsNeverEnabled()
        {
            return false;
        }

        /// <summary>
        /// Holds the key names used in the serialized license record. Every value comes from the
        /// embedded string table in the static constructor.
        /// </summary>
        internal class LicenseFieldNames
        {
            internal static string RecordIdKey;
            internal static string MachineIdKey;
            internal static string CpuIdKey;
            internal static string BiosIdKey;
            internal static string DiskIdKey;
            internal static string MacIdKey;
            internal static string SignatureKey;
            internal static string ChecksumKey;
            internal static string VersionKey;
            internal static string StatusKey;
            internal static string NoteKey;
            internal static string ServerKey;
            internal static string TimestampKey;
            internal static string ProductNameKey;
            internal static string ModuleKey;
            internal static string FlagKey;
            internal static string PrefixKey;
            internal static string SuffixKey;
            internal static string RegionKey;
            internal static string LanguageKey;
            internal static string LevelKey;
            internal static string TierKey;
            internal static string QuotaKey;
            internal static string SeatKey;
            internal static string ScopeKey;
            internal static string RoleKey;
            internal static string ProductCodeKey;
            internal static string EditionKey;
            internal static string TrialDaysKey;
            internal static string GraceDaysKey;
            internal static string UsageCountKey;
            internal static string IssueDateKey;
            internal static string ExpiryDateKey;
            internal static string OwnerKey;
            internal static string LastCheckDateKey;
            internal static string ActivatedKey;
            internal static string CompanyKey;
            internal static string ContactKey;
            internal static string ReserveKeyA;
            internal static string ReserveKeyB;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static LicenseFieldNames()
            {
                // The runtime runs this constructor before any field is first read, so LicenseData
                // always compares against loaded keys. Table offsets run from 288 to 444 in steps
                // of 4. TryLoad's if/else chain takes the first matching key, so these strings
                // need to stay distinct.
                RecordIdKey = Resources.EmbeddedStringReader.GetString(288);
                MachineIdKey = Resources.EmbeddedStringReader.GetString(292);
                CpuIdKey = Resources.EmbeddedStringReader.GetString(296);
                BiosIdKey = Resources.EmbeddedStringReader.GetString(300);
                DiskIdKey = Resources.EmbeddedStringReader.GetString(304);
                MacIdKey = Resources.EmbeddedStringReader.GetString(308);
                SignatureKey = Resources.EmbeddedStringReader.GetString(312);
                ChecksumKey = Resources.EmbeddedStringReader.GetString(316);
                VersionKey = Resources.EmbeddedStringReader.GetString(320);
                StatusKey = Resources.EmbeddedStringReader.GetString(324);
                NoteKey = Resources.EmbeddedStringReader.GetString(328);
                ServerKey = Resources.EmbeddedStringReader.GetString(332);
                TimestampKey = Resources.EmbeddedStringReader.GetString(336);
                ProductNameKey = Resources.EmbeddedStringReader.GetString(340);
                ModuleKey = Resources.EmbeddedStringReader.GetString(344);
                FlagKey = Resources.EmbeddedStringReader.GetString(348);
                PrefixKey = Resources.EmbeddedStringReader.GetString(352);
                SuffixKey = Resources.EmbeddedStringReader.GetString(356);
                RegionKey = Resources.EmbeddedStringReader.GetString(360);
                LanguageKey = Resources.EmbeddedStringReader.GetString(364);
                LevelKey = Resources.EmbeddedStringReader.GetString(368);
                TierKey = Resources.EmbeddedStringReader.GetString(372);
                QuotaKey = Resources.EmbeddedStringReader.GetString(376);
                SeatKey = Resources.EmbeddedStringReader.GetString(380);
                ScopeKey = Resources.EmbeddedStringReader.GetString(384);
                RoleKey = Resources.EmbeddedStringReader.GetString(388);
                ProductCodeKey = Resources.EmbeddedStringReader.GetString(392);
                EditionKey = Resources.EmbeddedStringReader.GetString(396);
                TrialDaysKey = Resources.EmbeddedStringReader.GetString(400);
                GraceDaysKey = Resources.EmbeddedStringReader.GetString(404);
                UsageCountKey = Resources.EmbeddedStringReader.GetString(408);
                IssueDateKey = Resources.EmbeddedStringReader.GetString(412);
                ExpiryDateKey = Resources.EmbeddedStringReader.GetString(416);
                OwnerKey = Resources.EmbeddedStringReader.GetString(420);
                LastCheckDateKey = Resources.EmbeddedStringReader.GetString(424);
                ActivatedKey = Resources.EmbeddedStringReader.GetString(428);
                CompanyKey = Resources.EmbeddedStringReader.GetString(432);
                ContactKey = Resources.EmbeddedStringReader.GetString(436);
                ReserveKeyA = Resources.EmbeddedStringReader.GetString(440);
                ReserveKeyB = Resources.EmbeddedStringReader.GetString(444);
            }
        }

        /// <summary>
        /// License record that round-trips through Save and TryLoad. Save and TryLoad must list the
        /// same keys with the same field mapping and compatible value formats, or a reload puts
        /// values into the wrong fields or throws.
        /// </summary>
        internal class LicenseData
        {
            internal DateTime IssueDate, LastCheckDate;
            internal DateTime ExpiryDate;
            internal int ProductCode;
            internal int Edition;
            internal int TrialDays;
            internal ulong UsageCount;
            internal int GraceDays;
            internal string Owner;
            internal bool Activated;
            internal string Company;
            internal string Contact;
            /// <summary>
            /// Working buffer for Save. It holds the key/value text while Save builds it and the
            /// Base64 ciphertext once Save is done.
            /// </summary>
            private string encodedPayload;

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public LicenseData()
            {
                // Both dates start at today's date with a zero time component, because only year,
                // month and day are passed in.
                IssueDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                LastCheckDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                // ExpiryDate starts at a fixed early date. TryLoad replaces it only if the record
                // contains the LastCheckDateKey entry.
                ExpiryDate = new DateTime(1700, 1, 1);
                TrialDays = 1;
                Owner = "";
                Activated = true;
                Company = "";
                Contact = "";
                encodedPayload = "";
            }

            /// <summary>
            /// Decrypts a Base64 record with the given key and IV, then fills fields from
            /// alternating key and value elements. Fields whose keys are absent keep their current
            /// values.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal bool TryLoad(string encoded,
                             byte[] keyString, byte[] initVectorString)
            {
                // Base64 decoding and decryption happen outside the try block. Malformed Base64 or
                // a failed decryption, for example wrong key, IV or padding, throws to the caller
                // instead of returning false.
                byte[] data_0 = System.Convert.FromBase64String(encoded);
                System.Security.Cryptography.SymmetricAlgorithm sa_0 = Resources.EmbeddedStringReader.CreateAlgorithm();
                sa_0.Mode = System.Security.Cryptography.CipherMode.CBC;
                System.Security.Cryptography.ICryptoTransform ict_0 = sa_0.CreateDecryptor(keyString, initVectorString);
                System.IO.MemoryStream ms_0 = new System.IO.MemoryStream();
                System.Security.Cryptography.CryptoStream cs_0 = new System.Security.Cryptography.CryptoStream(ms_0, ict_0, System.Security.Cryptography.CryptoStreamMode.Write);
                cs_0.Write(data_0, 0, data_0.Length);
                cs_0.FlushFinalBlock();
                byte[] data_1 = ms_0.ToArray();
                ms_0.Close();
                cs_0.Close();
                // The plaintext is decoded as UTF-16 (Encoding.Unicode), matching the encoding
                // Save uses before encrypting.
                encoded = System.Text.Encoding.Unicode.GetString(data_1, 0, data_1.Length);

                try
                {
                    // The text is split on '|'. Save joins with string-table entry 448, so that
                    // entry and '|' must agree for records to reload, and no value may contain '|'
                    // or the key/value pairing after it shifts.
                    string[] sArray_0 =
                        encoded.Split(new char[] { '|' });
                    // Elements are taken as pairs (0,1), (2,3) and so on. With 7 elements,
                    // Length/2 is 3, so pairs 0 to 2 are read and the trailing element is ignored.
                    // Unrecognized keys are skipped.
                    for (int id_0 = 0; id_0 < sArray_0.Length / 2; id_0++)
                    {
                        if (sArray_0[id_0 * 2] == LicenseFieldNames.ProductCodeKey)
                        {
                            ProductCode = ParseInt(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.EditionKey)
                        {
                            Edition = ParseInt(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.TrialDaysKey)
                        {
                            TrialDays = ParseInt(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.GraceDaysKey)
                        {
                            GraceDays = ParseInt(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.UsageCountKey)
                        {
                            UsageCount = ParseULong(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.IssueDateKey)
                        {
                            IssueDate = ParseDate(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.ExpiryDateKey)
                        {
                            // The ExpiryDateKey value goes into LastCheckDate and the
                            // LastCheckDateKey value goes into ExpiryDate. Save writes them the
                            // same way, so changing one side without the other swaps the two dates
                            // on reload.
                            LastCheckDate = ParseDate(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.LastCheckDateKey)
                        {
                            ExpiryDate = ParseDate(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.ActivatedKey)
                        {
                            Activated = ParseBool(sArray_0[id_0 * 2 + 1]);
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.OwnerKey)
                        {
                            Owner = sArray_0[id_0 * 2 + 1];
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.CompanyKey)
                        {
                            Company = sArray_0[id_0 * 2 + 1];
                        }
                        else if (sArray_0[id_0 * 2] == LicenseFieldNames.ContactKey)
                        {
                            Contact = sArray_0[id_0 * 2 + 1];
                        }
                    }
                }
                catch
                {
                    // A parse failure returns false, but fields assigned from earlier pairs keep
                    // their new values; the object is not rolled back.
                    return false;
                }
                return true;
            }

            /// <summary>
            /// Only an exact, case-sensitive match with string-table entry 56 counts as true. Any
            /// other text, including an empty string, gives false. Save writes that same entry for
            /// true.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal bool ParseBool(string xxxString)
            {
                if (xxxString == Resources.EmbeddedStringReader.GetString(56))
                {
                    return true;
                }
                return false;
            }

            /// <summary>
            /// Convert.ToInt32 returns 0 for null and throws on non-numeric or out-of-range text.
            /// TryLoad's catch turns that throw into a false result.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal int ParseInt(string xxString)
            {
                return System.Convert.ToInt32(xxString);
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal ulong ParseULong(string xxString)
            {
                return System.Convert.ToUInt64(xxString);
            }

            /// <summary>
            /// Reads a fixed-width date: characters 0 to 3 are the year, 4 and 5 the month, 6 and 7
            /// the day, and anything after character 8 is ignored. For example, "12345678" gives
            /// month 56 and DateTime throws, and text shorter than 8 characters throws in
            /// Substring.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal System.DateTime ParseDate(string xString)
            {
                string s1 = xString.Substring(0, 4);
                string s2 = xString.Substring(4, 2);
                string s3 = xString.Substring(6, 2);
                return new System.DateTime(System.Convert.ToInt32(s1), System.Convert.ToInt32(s2), System.Convert.ToInt32(s3));
            }

            /// <summary>
            /// Serializes the fields as key, separator, value, repeated, encodes the text as
            /// UTF-16, encrypts it in CBC mode with the given key and IV, and returns Base64. The
            /// arguments play the same roles as TryLoad's, so the same pair must be passed to both.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal string Save(byte[] jString, byte[] xjString)
            {
                // The buffer is reset, so repeated Save calls do not build on earlier output. The
                // first AppendKey then adds no leading separator.
                encodedPayload = "";
                AppendKey(LicenseFieldNames.ProductCodeKey);
                AppendValue(ProductCode);
                AppendKey(LicenseFieldNames.EditionKey);
                AppendValue(Edition);
                AppendKey(LicenseFieldNames.TrialDaysKey);
                AppendValue(TrialDays);
                AppendKey(LicenseFieldNames.GraceDaysKey);
                AppendValue(GraceDays);
                AppendKey(LicenseFieldNames.UsageCountKey);
                AppendValue(UsageCount);
                AppendKey(LicenseFieldNames.IssueDateKey);
                AppendValue(IssueDate);
                // This key is written with LastCheckDate and the next key with ExpiryDate, the
                // same pairing TryLoad reads back.
                AppendKey(LicenseFieldNames.ExpiryDateKey);
                AppendValue(LastCheckDate);
                AppendKey(LicenseFieldNames.LastCheckDateKey);
                AppendValue(ExpiryDate);
                AppendKey(LicenseFieldNames.ActivatedKey);
                AppendValue(Activated);
                AppendKey(LicenseFieldNames.OwnerKey);
                AppendValue(Owner);
                AppendKey(LicenseFieldNames.CompanyKey);
                AppendValue(Company);
                AppendKey(LicenseFieldNames.ContactKey);
                AppendValue(Contact);
                // The text is encrypted with the algorithm from
                // EmbeddedStringReader.CreateAlgorithm; this method sets only the cipher mode.
                byte[] data = System.Text.Encoding.Unicode.GetBytes(encodedPayload);
                System.Security.Cryptography.SymmetricAlgorithm sa = Resources.EmbeddedStringReader.CreateAlgorithm();
                sa.Mode = System.Security.Cryptography.CipherMode.CBC;
                System.Security.Cryptography.ICryptoTransform ict = sa.CreateEncryptor(jString, xjString);
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                System.Security.Cryptography.CryptoStream cs = new System.Security.Cryptography.CryptoStream(ms, ict, System.Security.Cryptography.CryptoStreamMode.Write);
                cs.Write(data, 0, data.Length);
                cs.FlushFinalBlock();
                byte[] data_0 = ms.ToArray();
                ms.Close(); cs.Close();
                // The Base64 ciphertext is kept in encodedPayload and returned. A later Save
                // clears it before building new text.
                encodedPayload = System.Convert.ToBase64String(data_0);
                return encodedPayload;
            }

            /// <summary>
            /// Adds a separator before a key only when text already exists, so the output begins
            /// with a key and never with a separator.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void AppendKey(string xString)
            {
                if (encodedPayload.Length > 0)
                {
                    encodedPayload += Resources.EmbeddedStringReader.GetString(448);
                }
                encodedPayload += xString;
            }

            /// <summary>
            /// Always writes a separator before the value, so every key is followed by separator
            /// and value. Types other than int, DateTime, ulong, string and bool are rejected with
            /// an exception.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal void AppendValue(object xString)
            {
                encodedPayload += Resources.EmbeddedStringReader.GetString(448);
                if (xString is int)
                {
                    encodedPayload += ((int)xString).ToString();
                }
                else if (xString is System.DateTime)
                {
                    // The year and the month/day parts use format strings 452 and 456. ParseDate
                    // expects 4, 2 and 2 digits, so those formats must produce exactly those
                    // widths for dates to reload.
                    encodedPayload += ((System.DateTime)xString).Year.ToString(Resources.EmbeddedStringReader.GetString(452)) +
                          ((System.DateTime)xString).Month.ToString(Resources.EmbeddedStringReader.GetString(456)) +
                          ((System.DateTime)xString).Day.ToString(Resources.EmbeddedStringReader.GetString(456));
                }
                else if (xString is ulong)
                {
                    encodedPayload += ((ulong)xString).ToString();
                }
                else if (xString is string)
                {
                    // A null string fails the 'is string' test and falls through to the exception
                    // below. Owner, Company and Contact start as "" and only fail if set to null
                    // later.
                    encodedPayload += ((string)xString).ToString();
                }
                else if (xString is bool)
                {
                    if ((bool)xString)
                    {
                        encodedPayload += Resources.EmbeddedStringReader.GetString(56);
                    }
                    else
                    {
                        encodedPayload += Resources.EmbeddedStringReader.GetString(460);
                    }
                }
                else
                {
                    // Reached for any value type not handled above. Save passes only handled
                    // types, so this throws from Save only when a string field is null.
                    throw (new System.Exception(Resources.EmbeddedStringReader.GetString(464)));
                }
            }
        }

        internal partial class LicenseSettings
        {
            /// <summary>
            /// Settings fields get their defaults in the constructor below. Fields it does not
            /// assign keep their default values: false, 0 or null.
            /// </summary>
            internal string CustomMessage;
            /// <summary>
            /// Starts as an empty list in the constructor, so callers can add to it without a null
            /// check.
            /// </summary>
            internal System.Collections.ArrayList AllowedAddresses;
            internal bool CheckHardware;
            internal bool CheckNetwork;
            internal bool CheckClock;
            internal bool AllowOffline;
            internal bool IsNetwork;
            internal string ProductName;
            internal string ProductVersion;
            internal bool IsOffline;
            internal bool AutoRenew;
            internal bool IsShared;
            internal bool AllowTrial;
            internal bool IsDeferred;
            internal bool IsMetered;
            internal bool IsAudited;
            internal bool DebugMode;
            internal bool IsRevocable;
            internal string ProductCode;
            internal bool IsDemo;
            internal bool EncryptStorage;
            internal bool Compressed;
            internal string Edition;
            internal bool AllowRemote;
            internal int MaxUsers;
            internal string OwnerName;
            internal int GraceDays;
            internal int RetryDelay;
            internal bool AllowProxy;
            internal bool IsActivated;
            internal int GracePeriodDays;
            internal bool IgnoreErrors;
            internal DateTime ExpiryDate;
            internal bool IsTransferable;
            internal int Revision;
            internal bool AllowDowngrade;
            internal int PollIntervalMinutes;
            internal bool IsTagged;
            internal int Level;
            internal bool IsLogged;
            internal int MajorVersion;
            internal bool ForceOnline;
            internal bool CheckMacAddress;
            internal bool CheckCpuId;
            internal bool CheckBiosId;
            internal bool CheckDiskId;
            internal bool CheckVolumeId;
            internal bool CheckMachineName;
            internal bool CheckUserName;
            internal bool CheckDomain;
            internal bool CheckProcessor;
            internal bool CheckMemory;
            internal bool CheckOsVersion;
            internal bool CheckDisplay;
            internal bool AllowVirtualMachine;
            internal bool CheckNetworkAdapter;
            internal bool CheckTimeZone;
            internal bool CheckLocale;
            internal string Company;
            internal string Contact;
            internal string Region;
            internal string Country;
            internal string ActivationMessage;
            internal string Address;
            internal string NetworkErrorMessage;
            internal string Email;
            internal string RevokedMessage;
            internal string Comments;
            internal string HelpText;
            internal bool EnableLogging;
            internal int SeatCount;
            internal string Hostname;
            internal string Signature;
            /// <summary>
            /// Starts as an empty Hashtable in the constructor.
            /// </summary>
            internal System.Collections.Hashtable Properties;

            /// <summary>
            /// Static, so one value is shared by every LicenseSettings instance. It has no
            /// initializer and is null until code assigns it.
            /// </summary>
            static internal LicenseHost SharedHost;

            /// <summary>
            /// Sets defaults: most hardware check flags true, fixed counts and day values, text
            /// fields from the string table, and collections created empty. Fields not listed here,
            /// such as CheckClock, AllowOffline and IsActivated, stay false.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            public LicenseSettings()
            {
                CustomMessage = "";
                AllowedAddresses = new System.Collections.ArrayList();
                CheckHardware = true;
                CheckNetwork = true;
                ProductName = "";
                ProductVersion = "";
                IsShared = true;
                IsMetered = true;
                ProductCode = "";
                IsDemo = true;
                Edition = Resources.EmbeddedStringReader.GetString(468);
                MaxUsers = 28;
                // Reading a LicenseFieldNames member triggers that class's static constructor, so
                // OwnerName gets the loaded key text.
                OwnerName = LicenseFieldNames.ProductNameKey;
                GraceDays = 5;
                GracePeriodDays = 31;
                // Expiry defaults to exactly one day after construction, including the current
                // time of day, unlike LicenseData, which uses midnight dates.
                ExpiryDate = DateTime.Now.AddDays(1d);
                Revision = 20;
                PollIntervalMinutes = 10;
                Level = 60;
                MajorVersion = 1;
                CheckMacAddress = true;
                CheckCpuId = true;
                CheckBiosId = true;
                CheckDiskId = true;
                CheckVolumeId = true;
                CheckMachineName = true;
                CheckUserName = true;
                CheckDomain = true;
                CheckProcessor = true;
                CheckMemory = true;
                CheckOsVersion = true;
                CheckDisplay = true;
                CheckNetworkAdapter = true;
                CheckTimeZone = true;
                CheckLocale = true;
                Company = Resources.EmbeddedStringReader.GetString(472);
                Contact = Resources.EmbeddedStringReader.GetString(476);
                Region = Resources.EmbeddedStringReader.GetString(480);
                Country = Resources.EmbeddedStringReader.GetString(484);
                ActivationMessage = Resources.EmbeddedStringReader.GetString(488);
                Address = Resources.EmbeddedStringReader.GetString(492);
                NetworkErrorMessage = Resources.EmbeddedStringReader.GetString(496);
                Email = Resources.EmbeddedStringReader.GetString(500);
                RevokedMessage = Resources.EmbeddedStringReader.GetString(504);
                Comments = Resources.EmbeddedStringReader.GetString(508);
                HelpText = Resources.EmbeddedStringReader.GetString(512);
                EnableLogging = true;
                SeatCount = 90;
                Hostname = "";
                Signature = Resources.EmbeddedStringReader.GetString(516);
                Properties = new System.Collections.Hashtable();
            }

            /// <summary>
            /// Splits a blob into a signature and a payload and verifies them with the RSA key
            /// built from embedded XML (string-table entry 72, size 2048). Any exception while
            /// parsing or verifying gives false.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            internal bool VerifySignature(byte[] encryptedString)
            {
                try
                {
                    System.IO.MemoryStream ms = new System.IO.MemoryStream(encryptedString);
                    System.IO.BinaryReader br = new System.IO.BinaryReader(ms);
                    // The layout is a 4-byte little-endian length N as BinaryReader reads it, then
                    // N signature bytes, then the payload, which runs to the end of the buffer.
                    ms.Position = 0L;
                    byte[] verification_scheme1 =
                        br.ReadBytes(br.ReadInt32());

                    // The payload length is the total length minus the 4-byte prefix minus the
                    // signature bytes actually read. For a 300-byte blob with N = 256, the payload
                    // is 40 bytes.
                    byte[] payload =
                        br.ReadBytes((int)(ms.Length - 4L - verification_scheme1.Length));
                    br.Close();
                    // The static LicenseKeyProvider.VerifySignature overload is called with the
                    // RSA object, the payload and the signature. Its boolean result is passed
                    // through as this method's result.
                    bool success = LicenseKeyProvider.VerifySignature(LicenseKeyProvider.CreateRsaFromXml(Resources.EmbeddedStringReader.GetString(72), 2048), payload, verification_scheme1);
                    if (success)
                    {
                        return true;
                    }
                    return false;
                }
                catch
                {
                    return false;
                }
            }

            /// <summary>
            /// Reads a chunk with a one-byte length prefix at offset and moves offset past it. For
            /// data {3, a, b, c, ...} at offset 0, it returns {a, b, c} and offset becomes 4. A
            /// chunk is at most 255 bytes, and a prefix that runs past the array makes Array.Copy
            /// throw.
            /// </summary>
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            static private byte[] ReadChunk(ref int offset, byte[] data)
            {
                byte[] retVal = new byte[data[offset]];
                System.Array.Copy(data, offset + 1, retVal, 0, retVal.Length);
                offset = offset + 1 + retVal.Length;
                return retVal;
            }
        }
    }
}
