/*
 * Stores, encrypts and checks license data, and reads machine-specific strings for it.
 * SettingNames decodes resource strings once into static key tokens. LicenseData uses those tokens
 * to write its fields as key/value pairs, encrypts the result with a CBC cipher from
 * KeyValidator.CreateCipher, and returns it as Base64; DecryptAndParse reverses these steps.
 * LicenseSettings holds configuration defaults and checks a length-prefixed blob with
 * VerifySignature. The static lookups run WMI queries or call GetAdaptersInfo. Most of them cache
 * their first result in static fields, so later calls return that result without querying again.
 */
using System;
using System.IO;
using System.Text;
using System.Resources;
using System.Security.Cryptography;
using System.Collections;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Management;
using System.Collections.Generic;
using App.Resources;

namespace Licensing
{
    partial class ComponentLicenseProvider : LicenseProvider
    {
        /// <summary>
        /// Every field is static and is set once by the static constructor. LicenseData writes some
        /// of these strings before each value and compares against them when parsing. If a resource
        /// index changes, saved text whose tokens no longer match is parsed as if those fields were
        /// absent, and the fields keep their defaults.
        /// </summary>
        internal class SettingNames
        {

            internal static string ProductIdKey;
            internal static string CustomerNameKey;
            internal static string CustomerEmailKey;
            internal static string LicenseCodeKey;
            internal static string MachineIdKey;
            internal static string IssueDateKey;
            internal static string ExpiryDateKey;
            internal static string CompanyNameKey;
            internal static string EditionKey;
            internal static string VersionKey;
            internal static string FeatureListKey;
            internal static string ModuleKey;
            internal static string SupportKey;
            internal static string RegistryRootKey;
            internal static string BuildKey;
            internal static string TrialKey;
            internal static string UpgradeKey;
            internal static string RenewalKey;
            internal static string ActivationKey;
            internal static string ServerUrlKey;
            internal static string ProxyKey;
            internal static string TimeoutKey;
            internal static string RetryKey;
            internal static string CacheKey;
            internal static string WarningKey;
            internal static string GraceKey;
            internal static string PrimaryScoreKey;
            internal static string SecondaryScoreKey;
            internal static string TrialDaysKey;
            internal static string ModuleCountKey;
            internal static string SerialNumberKey;
            internal static string IssueDateTextKey;
            internal static string LastCheckKey;
            internal static string CompanyTextKey;
            internal static string StartDateKey;
            internal static string ActivatedKey;
            internal static string OwnerKey;
            internal static string NotesKey;
            internal static string ChecksumKey;
            internal static string SignatureKey;
            /// <summary>
            /// Instances carry no state of their own, since every field is static.
            /// </summary>
            public SettingNames()
            {
                d.Bootstrapper.Initialize();
            }

            /// <summary>
            /// Runs once, before any static field is first read, and fills 40 keys from resource
            /// indices 280 through 436 in steps of 4.
            /// </summary>
            static SettingNames()
            {
                d.Bootstrapper.Initialize();
                ProductIdKey = KeyValidator.DecodeResourceString(280);
                CustomerNameKey = KeyValidator.DecodeResourceString(284);
                CustomerEmailKey = KeyValidator.DecodeResourceString(288);
                LicenseCodeKey = KeyValidator.DecodeResourceString(292);
                MachineIdKey = KeyValidator.DecodeResourceString(296);
                IssueDateKey = KeyValidator.DecodeResourceString(300);
                ExpiryDateKey = KeyValidator.DecodeResourceString(304);
                CompanyNameKey = KeyValidator.DecodeResourceString(308);
                EditionKey = KeyValidator.DecodeResourceString(312);
                VersionKey = KeyValidator.DecodeResourceString(316);
                FeatureListKey = KeyValidator.DecodeResourceString(320);
                ModuleKey = KeyValidator.DecodeResourceString(324);
                SupportKey = KeyValidator.DecodeResourceString(328);
                RegistryRootKey = KeyValidator.DecodeResourceString(332);
                BuildKey = KeyValidator.DecodeResourceString(336);
                TrialKey = KeyValidator.DecodeResourceString(340);
                UpgradeKey = KeyValidator.DecodeResourceString(344);
                RenewalKey = KeyValidator.DecodeResourceString(348);
                ActivationKey = KeyValidator.DecodeResourceString(352);
                ServerUrlKey = KeyValidator.DecodeResourceString(356);
                ProxyKey = KeyValidator.DecodeResourceString(360);
                TimeoutKey = KeyValidator.DecodeResourceString(364);
                RetryKey = KeyValidator.DecodeResourceString(368);
                CacheKey = KeyValidator.DecodeResourceString(372);
                WarningKey = KeyValidator.DecodeResourceString(376);
                GraceKey = KeyValidator.DecodeResourceString(380);
                PrimaryScoreKey = KeyValidator.DecodeResourceString(384);
                SecondaryScoreKey = KeyValidator.DecodeResourceString(388);
                TrialDaysKey = KeyValidator.DecodeResourceString(392);
                ModuleCountKey = KeyValidator.DecodeResourceString(396);
                SerialNumberKey = KeyValidator.DecodeResourceString(400);
                IssueDateTextKey = KeyValidator.DecodeResourceString(404);
                LastCheckKey = KeyValidator.DecodeResourceString(408);
                CompanyTextKey = KeyValidator.DecodeResourceString(412);
                StartDateKey = KeyValidator.DecodeResourceString(416);
                ActivatedKey = KeyValidator.DecodeResourceString(420);
                OwnerKey = KeyValidator.DecodeResourceString(424);
                NotesKey = KeyValidator.DecodeResourceString(428);
                ChecksumKey = KeyValidator.DecodeResourceString(432);
                SignatureKey = KeyValidator.DecodeResourceString(436);
            }
        }

        /// <summary>
        /// A license record of dates, counters, flags and strings. It round-trips through
        /// EncryptAndSerialize and DecryptAndParse, which agree on the same 12 keys.
        /// </summary>
        internal class LicenseData
        {
            internal DateTime IssueDate;
            internal DateTime LastCheckDate;
            internal DateTime StartDate;
            internal int PrimaryScore;
            internal int SecondaryScore;
            internal int TrialDays;
            internal ulong SerialNumber;
            internal int ModuleCount;
            internal string CompanyName;
            internal bool IsActivated;
            internal string Owner;
            internal string Notes;
            /// <summary>
            /// Scratch buffer. It holds the growing plaintext while EncryptAndSerialize runs and
            /// the Base64 result afterwards, and it is reset at the start of each serialization.
            /// </summary>
            private string serializedData;
            /// <summary>
            /// DecryptAndParse overwrites only the keys present in the decrypted text, so these
            /// defaults remain for any key that is missing.
            /// </summary>
            public LicenseData()
            {
                d.Bootstrapper.Initialize();
                // Built from year, month and day only, so the time of day is zero, which matches
                // the date-only precision that AppendValue writes and ParseDate reads.
                IssueDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                LastCheckDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                // A start date of 1 January 1700 stays in place unless a parsed StartDate key
                // replaces it.
                StartDate = new DateTime(1700, 1, 1);
                TrialDays = 1;
                CompanyName = "";
                IsActivated = true;
                Owner = "";
                Notes = "";
                serializedData = "";
            }

            /// <summary>
            /// Decodes the Base64 text, decrypts it in CBC mode with the given key and IV, reads it
            /// as UTF-16, then splits it on '|' into key/value pairs. Errors from Base64 decoding
            /// or decryption, such as a wrong key, occur before the try block and reach the caller
            /// as exceptions. Only failures while converting values return false.
            /// </summary>
            internal bool DecryptAndParse(string text, byte[] key, byte[] iv)
            {
                byte[] encrypted = Convert.FromBase64String(text);
                // Only the mode is set here, so the key and IV lengths must suit whatever
                // algorithm CreateCipher returns and must equal those passed to
                // EncryptAndSerialize.
                SymmetricAlgorithm algorithm = KeyValidator.CreateCipher();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                MemoryStream memoryStream = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(encrypted, 0, encrypted.Length);
                // Processes the final block before the memory stream is read, so the last
                // decrypted bytes are included in the array.
                cryptoStream.FlushFinalBlock();
                byte[] decrypted = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                // Encoding.Unicode matches the encoding used in EncryptAndSerialize. The text
                // parameter is reused to hold the decrypted plaintext.
                text = Encoding.Unicode.GetString(decrypted, 0, decrypted.Length);
                try
                {
                    string[] parts;
                    parts = text.Split('|');
                    // Parts at even indexes are keys and the part after each is its value. With an
                    // odd part count the last part is ignored: "A|1|B|2|C" gives 5 parts and 2
                    // iterations.
                    for (int index = 0; index < parts.Length / 2; index++)
                    {
                        // Keys are matched by exact string equality. Unknown keys are skipped, and
                        // a repeated key takes its last value. Fields assigned before a failing
                        // conversion keep their new values even when false is returned.
                        if (parts[index * 2] == SettingNames.PrimaryScoreKey)
                            PrimaryScore = ParseInt(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.SecondaryScoreKey)
                            SecondaryScore = ParseInt(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.TrialDaysKey)
                            TrialDays = ParseInt(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.ModuleCountKey)
                            ModuleCount = ParseInt(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.SerialNumberKey)
                            SerialNumber = ParseULong(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.IssueDateTextKey)
                            IssueDate = ParseDate(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.LastCheckKey)
                            LastCheckDate = ParseDate(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.StartDateKey)
                            StartDate = ParseDate(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.ActivatedKey)
                            IsActivated = ParseBool(parts[index * 2 + 1]);
                        else if (parts[index * 2] == SettingNames.CompanyTextKey)
                            CompanyName = parts[index * 2 + 1];
                        else if (parts[index * 2] == SettingNames.OwnerKey)
                            Owner = parts[index * 2 + 1];
                        else if (parts[index * 2] == SettingNames.NotesKey)
                            Notes = parts[index * 2 + 1];
                    }
                }
                catch
                {
                    // Reached when, for example, an integer value is not numeric, a date value is
                    // shorter than eight characters, or a date such as month 13 is invalid.
                    return false;
                }
                return true;
            }

            /// <summary>
            /// Returns true only on an exact match with resource string 48, which AppendValue
            /// writes for true. Any other text, including an empty string, reads as false.
            /// </summary>
            internal bool ParseBool(string text)
            {
                if (text == KeyValidator.DecodeResourceString(48))
                    return true;
                return false;
            }

            /// <summary>
            /// Convert.ToInt32 throws FormatException for non-numeric text and OverflowException
            /// outside the int range; DecryptAndParse catches both.
            /// </summary>
            internal int ParseInt(string text)
            {
                return Convert.ToInt32(text);
            }

            /// <summary>
            /// Negative text such as "-1" throws OverflowException, because the target type is
            /// unsigned.
            /// </summary>
            internal ulong ParseULong(string text)
            {
                return Convert.ToUInt64(text);
            }

            /// <summary>
            /// Reads the first eight characters as year, month and day groups of 4, 2 and 2 digits,
            /// and ignores anything after them. For example, "20240307" gives 7 March 2024. Shorter
            /// text makes Substring throw.
            /// </summary>
            internal DateTime ParseDate(string text)
            {
                string year = text.Substring(0, 4);
                string month = text.Substring(4, 2);
                string day = text.Substring(6, 2);
                return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
            }

            /// <summary>
            /// Writes the same 12 pairs that DecryptAndParse reads, in a fixed order, then encrypts
            /// and Base64-encodes them. The parser does not depend on this order, but the output is
            /// always laid out this way.
            /// </summary>
            internal string EncryptAndSerialize(byte[] key, byte[] iv)
            {
                byte[] plain;
                SymmetricAlgorithm algorithm;
                ICryptoTransform encryptor;
                MemoryStream memoryStream;
                CryptoStream cryptoStream;
                byte[] encrypted;
                // The reset is needed because AppendKey uses the buffer length to decide whether
                // to add a separator. Without it, Base64 left from an earlier call would be
                // prefixed to the new plaintext.
                serializedData = "";
                AppendKey(SettingNames.PrimaryScoreKey);
                AppendValue(PrimaryScore);
                AppendKey(SettingNames.SecondaryScoreKey);
                AppendValue(SecondaryScore);
                AppendKey(SettingNames.TrialDaysKey);
                AppendValue(TrialDays);
                AppendKey(SettingNames.ModuleCountKey);
                AppendValue(ModuleCount);
                AppendKey(SettingNames.SerialNumberKey);
                // SerialNumber is a ulong, so it boxes as ulong and takes that branch in
                // AppendValue. A type not listed there would fall through to the exception.
                AppendValue(SerialNumber);
                AppendKey(SettingNames.IssueDateTextKey);
                AppendValue(IssueDate);
                AppendKey(SettingNames.LastCheckKey);
                AppendValue(LastCheckDate);
                AppendKey(SettingNames.StartDateKey);
                AppendValue(StartDate);
                AppendKey(SettingNames.ActivatedKey);
                AppendValue(IsActivated);
                AppendKey(SettingNames.CompanyTextKey);
                AppendValue(CompanyName);
                AppendKey(SettingNames.OwnerKey);
                AppendValue(Owner);
                AppendKey(SettingNames.NotesKey);
                AppendValue(Notes);
                // Each character becomes two bytes, which matches the decoding in DecryptAndParse.
                plain = Encoding.Unicode.GetBytes(serializedData);
                algorithm = KeyValidator.CreateCipher();
                algorithm.Mode = CipherMode.CBC;
                // The key and IV must be the same ones later passed to DecryptAndParse.
                encryptor = algorithm.CreateEncryptor(key, iv);
                memoryStream = new MemoryStream();
                cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write);
                cryptoStream.Write(plain, 0, plain.Length);
                cryptoStream.FlushFinalBlock();
                encrypted = memoryStream.ToArray();
                memoryStream.Close();
                cryptoStream.Close();
                // The result is stored back, so after the call serializedData holds the Base64
                // ciphertext rather than the plaintext.
                serializedData = Convert.ToBase64String(encrypted);
                return serializedData;
            }

            /// <summary>
            /// Adds the separator only when the buffer already has content, so the first key has
            /// none. For example, an empty buffer plus key K1 gives "K1", then value 5 gives "K1",
            /// separator, "5".
            /// </summary>
            internal void AppendKey(string key)
            {
                if (serializedData.Length > 0)
                    serializedData += KeyValidator.DecodeResourceString(440);
                serializedData += key;
            }

            /// <summary>
            /// Always writes the separator first, then formats the value by its runtime type. A
            /// null value or a type not listed, such as long or double, matches no branch and
            /// throws.
            /// </summary>
            internal void AppendValue(object value)
            {

                // The separator comes from resource 440, and DecryptAndParse splits on '|'. The
                // two must agree, or the keys and values will not line up when read back.
                serializedData += KeyValidator.DecodeResourceString(440);
                if (value is int)
                {
                    serializedData += ((int)value).ToString();
                    return;
                }
                else if (value is DateTime)
                {
                    // Year uses format 444, and month and day use format 448. ParseDate reads
                    // fixed widths of 4, 2 and 2, so these formats must produce exactly those
                    // widths.
                    serializedData += ((DateTime)value).Year.ToString(KeyValidator.DecodeResourceString(444)) + ((DateTime)value).Month.ToString(KeyValidator.DecodeResourceString(448)) + ((DateTime)value).Day.ToString(KeyValidator.DecodeResourceString(448));
                    return;
                }
                else if (value is ulong)
                {
                    serializedData += ((ulong)value).ToString();
                    return;
                }
                else if (value is string)
                {
                    // Strings are written as they are. A string containing the '|' split character
                    // adds parts and shifts every later key/value pair when the text is read back.
                    serializedData += value.ToString();
                    return;
                }
                else if (value is bool)
                {
                    // True writes the string that ParseBool matches. False writes resource 452,
                    // which ParseBool reads as false because it is not the string at 48.
                    if ((bool)value)
                        serializedData += KeyValidator.DecodeResourceString(48);
                    else
                        serializedData += KeyValidator.DecodeResourceString(452);
                    return;
                }
                throw new Exception(KeyValidator.DecodeResourceString(456));
            }
        }

        /// <summary>
        /// Runs one WMI property query through QueryWmiProperty and caches the result in a static
        /// field. The flag is set before the query, so a failing query is remembered as an empty
        /// string and not repeated.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetPrimaryId()
        {
            if (!hasOwnerName)
            {
                try
                {
                    hasOwnerName = true;
                    cachedPrimaryId = QueryWmiProperty(KeyValidator.DecodeResourceString(236), KeyValidator.DecodeResourceString(188));
                }
                catch
                {
                    cachedPrimaryId = "";
                }
            }
            return cachedPrimaryId;
        }

        /// <summary>
        /// Two WMI queries. The first collects the 244 values of objects whose 248 property is
        /// neither 252 nor 256. The second looks for configuration objects whose 264 property
        /// equals a collected id and returns that object's trimmed 188 value. Ids are tried in the
        /// order the first query returned them.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetAdapterMac2()
        {
            if (adapterMacLoaded2)
                return cachedAdapterMac2;
            // The flag and an empty cache are set before querying. After an exception or no match,
            // later calls return the cached empty string without querying again.
            adapterMacLoaded2 = true;
            cachedAdapterMac2 = "";
            try
            {
                ArrayList adapterIds;
                ManagementObjectSearcher searcher;
                ManagementObjectCollection configurations;
                string configurationId;
                object value;
                adapterIds = new ArrayList();
                searcher = new ManagementObjectSearcher(KeyValidator.DecodeResourceString(240));
                foreach (ManagementObject adapter in searcher.Get())
                {
                    // Objects lacking either property are skipped, as are those whose 248 value
                    // equals one of the two excluded strings.
                    if (adapter[KeyValidator.DecodeResourceString(244)] != null && adapter[KeyValidator.DecodeResourceString(248)] != null)
                        if (adapter[KeyValidator.DecodeResourceString(248)].ToString() != KeyValidator.DecodeResourceString(252))
                            if (adapter[KeyValidator.DecodeResourceString(248)].ToString() != KeyValidator.DecodeResourceString(256))
                                adapterIds.Add(adapter[KeyValidator.DecodeResourceString(244)].ToString());
                }
                searcher = new ManagementObjectSearcher(KeyValidator.DecodeResourceString(260));
                // The configuration collection is fetched once and enumerated again for each
                // adapter id.
                configurations = searcher.Get();
                foreach (string adapterId in adapterIds)
                {
                    foreach (ManagementObject configuration in configurations)
                    {
                        if (configuration[KeyValidator.DecodeResourceString(264)] != null)
                        {
                            configurationId = configuration[KeyValidator.DecodeResourceString(264)].ToString();
                            if (configurationId == adapterId)
                            {
                                if (configuration[KeyValidator.DecodeResourceString(188)] != null)
                                {
                                    value = configuration[KeyValidator.DecodeResourceString(188)];
                                    // An empty value, or one whose first character is char 31,
                                    // leaves the inner loop, and the next adapter id is tried.
                                    if (value == null || value.ToString() == string.Empty || value.ToString()[0] == Convert.ToChar(31))
                                        break;
                                    cachedAdapterMac2 = value.ToString().Trim();
                                    return cachedAdapterMac2;
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
                cachedAdapterMac2 = "";
            }
            return "";
        }

        /// <summary>
        /// Uses the same two queries as GetAdapterMac2, but reads property 188 from the objects in
        /// the first query. The second query only confirms that a configuration object with a
        /// matching 264 id exists. The result is cached behind hasProductName.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetNetworkId()
        {
            if (hasProductName)
                return cachedNetworkId;
            // The flag and an empty cache are set first, so the empty catch below leaves the empty
            // string cached.
            hasProductName = true;
            cachedNetworkId = "";
            try
            {
                ArrayList adapterIds;
                Dictionary<string, string> adapterValues;
                ManagementObjectSearcher searcher;
                ManagementObjectCollection configurations;
                string configurationId;
                adapterIds = new ArrayList();
                adapterValues = new Dictionary<string, string>();
                searcher = new ManagementObjectSearcher(KeyValidator.DecodeResourceString(240));
                foreach (ManagementObject adapter in searcher.Get())
                {
                    if (adapter[KeyValidator.DecodeResourceString(244)] != null && adapter[KeyValidator.DecodeResourceString(248)] != null)
                    {
                        if (adapter[KeyValidator.DecodeResourceString(248)].ToString() != KeyValidator.DecodeResourceString(252))
                        {
                            if (adapter[KeyValidator.DecodeResourceString(248)].ToString() != KeyValidator.DecodeResourceString(256))
                            {
                                adapterIds.Add(adapter[KeyValidator.DecodeResourceString(244)].ToString());
                                // Only values that are not blank after trimming are stored. If two
                                // objects share an id, the dictionary indexer keeps the later
                                // value without throwing.
                                if (adapter[KeyValidator.DecodeResourceString(188)] != null && adapter[KeyValidator.DecodeResourceString(188)].ToString().Trim().Length > 0)
                                    adapterValues[adapter[KeyValidator.DecodeResourceString(244)].ToString()] = adapter[KeyValidator.DecodeResourceString(188)].ToString().Trim();
                            }
                        }
                    }
                }
                searcher = new ManagementObjectSearcher(KeyValidator.DecodeResourceString(260));
                configurations = searcher.Get();
                foreach (string adapterId in adapterIds)
                {
                    foreach (ManagementObject configuration in configurations)
                    {
                        if (configuration[KeyValidator.DecodeResourceString(264)] != null)
                        {
                            configurationId = configuration[KeyValidator.DecodeResourceString(264)].ToString();
                            if (configurationId == adapterId)
                            {
                                // An id that has a matching configuration but no stored value is
                                // passed over, and the search continues.
                                if (adapterValues.ContainsKey(configurationId))
                                {
                                    cachedNetworkId = adapterValues[configurationId];
                                    return cachedNetworkId;
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
            }
            return "";
        }

        /// <summary>
        /// Enumerates instances of management class 268 and keeps the first 272 value that is not
        /// empty, does not contain string 276, and belongs to an instance whose 248 value is
        /// neither 252 nor 256. The result is cached after the first call, including an empty
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static string GetDiskSerial2()
        {
            if (!diskSerialLoaded2)
            {
                diskSerialLoaded2 = true;
                try
                {
                    string serial = string.Empty;
                    ManagementClass managementClass = new ManagementClass(KeyValidator.DecodeResourceString(268));
                    ManagementObjectCollection instances = managementClass.GetInstances();
                    foreach (ManagementObject instance in instances)
                    {
                        // An exception while reading one instance skips that instance and
                        // continues with the next.
                        try
                        {
                            if (serial == string.Empty)
                            {
                                if (instance.Properties[KeyValidator.DecodeResourceString(272)] != null)
                                {
                                    if (instance.Properties[KeyValidator.DecodeResourceString(272)].Value != null)
                                    {
                                        serial = instance.Properties[KeyValidator.DecodeResourceString(272)].Value.ToString();
                                        // A value containing string 276 is rejected, so the loop
                                        // moves on to the next instance.
                                        if (serial.Length > 0)
                                            if (serial.IndexOf(KeyValidator.DecodeResourceString(276)) >= 0)
                                                serial = "";
                                        if (instance.Properties[KeyValidator.DecodeResourceString(248)] != null)
                                        {
                                            if (instance.Properties[KeyValidator.DecodeResourceString(248)].Value != null)
                                            {
                                                if (instance.Properties[KeyValidator.DecodeResourceString(248)].Value.ToString() == KeyValidator.DecodeResourceString(252))
                                                    serial = "";
                                                if (instance.Properties[KeyValidator.DecodeResourceString(248)].Value.ToString() == KeyValidator.DecodeResourceString(256))
                                                    serial = "";
                                            }
                                        }
                                        // The loop breaks only on an accepted value. A rejected
                                        // value has been reset to empty, which lets the next
                                        // instance be tried.
                                        if (serial.Length == 0)
                                            serial = string.Empty;
                                        else
                                            break;
                                    }
                                }
                            }
                        }
                        catch { }
                    }
                    if (serial == string.Empty)
                        serial = "";
                    cachedDiskSerial2 = serial;
                    if (cachedDiskSerial2.Length > 0)
                    {
                        // Keeps the text after the last backslash. For example, "A\B\C" becomes
                        // "C", text without a backslash is kept whole, and "A\" becomes empty.
                        string[] segments = cachedDiskSerial2.Split('\\');
                        cachedDiskSerial2 = segments[segments.Length - 1];
                    }
                }
                catch
                {
                    cachedDiskSerial2 = "";
                }
            }
            return cachedDiskSerial2;
        }

        /// <summary>
        /// Has no cache, so each call repeats the native call. It fills an unmanaged buffer through
        /// GetAdaptersInfo, reads the first AdapterInfoTable structure, and joins the first SizeLow
        /// bytes of RawData, each formatted with format 132. If the call fails it returns an empty
        /// string. An exception partway through returns whatever text was built up to that point.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetHardwareHexId()
        {
            string hexId = string.Empty;
            try
            {
                // The first attempt sizes the buffer for one structure. The size is passed by ref
                // so the call can report the length it needs.
                long size = Marshal.SizeOf(typeof(AdapterInfoTable));
                IntPtr buffer = Marshal.AllocHGlobal(new IntPtr(size));
                int result = GetAdaptersInfo(buffer, ref size);
                // On a return of 111, the buffer is grown to the size written back through ref and
                // the call is made again.
                if (result == 111)
                {
                    buffer = Marshal.ReAllocHGlobal(buffer, new IntPtr(size));
                    result = GetAdaptersInfo(buffer, ref size);
                }
                if (result == 0)
                {
                    AdapterInfoTable table = (AdapterInfoTable)Marshal.PtrToStructure(buffer,
                        typeof(AdapterInfoTable));
                    // Only SizeLow bytes are formatted, so any bytes of RawData beyond that count
                    // are ignored.
                    for (int index = 0; index < (long)table.SizeLow; index++)
                        hexId += table.RawData[index].ToString(KeyValidator.DecodeResourceString(132));
                    Marshal.FreeHGlobal(buffer);
                }
                else
                {
                    Marshal.FreeHGlobal(buffer);
                }
            }
            catch { }
            if (hexId == string.Empty)
                hexId = "";
            return hexId;
        }

        internal partial class LicenseSettings
        {
            /// <summary>
            /// Plain fields with defaults set by the constructor. Fields it does not assign, such
            /// as AllowExport, AllowPrint and AllowBackup, start as false, 0 or null.
            /// </summary>
            internal string LicenseeName;
            internal ArrayList Features;
            internal bool FlagOption5;
            internal bool AllowOffline;

            internal bool FlagOption7;
            internal bool AllowExport;
            internal bool AllowPrint;
            internal string ProductEdition;
            internal string ProductName;
            internal bool AllowRemoteUse;
            internal bool AllowBatchMode;
            internal bool FlagOption9;
            internal bool AllowTrial;
            internal bool AllowUpgrade;
            internal bool CheckOnStartup;
            internal bool CheckPeriodically;
            internal bool AllowOverride;
            internal bool AllowRenewal;
            internal string ContactUrl;
            internal bool EnforceExpiry;
            internal bool AllowReactivation;
            internal bool AllowTransfer;
            internal string TextOption20;
            internal bool FlagOption21;
            internal int GraceDays;
            internal string RegistryRoot;
            internal int MaxRetries;
            internal int NumberOption25;
            internal bool AllowDebug;
            internal bool AllowVirtual;
            internal int NumberOption28;
            internal bool AllowCloning;
            internal DateTime ExpiryDate;
            internal bool AllowMigration;
            internal int NumberOption32;
            internal bool AllowDowngrade;
            internal int NumberOption34;
            internal bool AllowLocalOnly;
            internal int CacheMinutes;
            internal bool AllowSilentMode;
            internal int MaxActivations;
            internal bool AllowFloating;
            internal bool AllowHeadless;
            internal bool AllowServiceMode;
            internal bool AllowMultiUser;
            internal bool AllowRemoteDesktop;
            internal bool AllowVmRun;
            internal bool AllowTimeRollback;
            internal bool AllowClockSkew;
            internal bool AllowProxyAuth;
            internal bool AllowTelemetry;
            internal bool AllowCrashReport;
            internal bool AllowUpdateCheck;
            internal bool AllowAutoRenew;
            internal bool AllowBackup;
            internal bool AllowRestore;
            internal bool AllowExportKeys;
            internal bool AllowImportKeys;
            internal string ErrorTitle;
            internal string ErrorMessage;
            internal string SupportEmail;
            internal string SupportPhone;
            internal string PurchaseUrl;
            internal string RenewUrl;
            internal string HelpUrl;
            internal string ForumUrl;
            internal string DocsUrl;
            internal string BlogUrl;
            internal string ReleaseNotesUrl;
            internal bool AllowLegacy;
            internal int ExpiryWarningDays;
            internal string StatusText;
            internal string LicenseFileName;
            internal Hashtable Properties;
            /// <summary>
            /// Static, so one value is shared by every LicenseSettings instance. The constructor
            /// leaves it untouched.
            /// </summary>
            internal static LicenseState SharedState;
            /// <summary>
            /// Reading SettingNames.RegistryRootKey here runs the SettingNames static constructor
            /// if it has not run yet. Numeric defaults include GraceDays 28, MaxRetries 5,
            /// CacheMinutes 60, MaxActivations 1 and ExpiryWarningDays 90.
            /// </summary>
            public LicenseSettings()
            {
                d.Bootstrapper.Initialize();
                LicenseeName = "";
                Features = new ArrayList();
                FlagOption5 = true;
                AllowOffline = true;
                ProductEdition = "";
                ProductName = "";
                FlagOption9 = true;
                CheckOnStartup = true;
                ContactUrl = "";
                EnforceExpiry = true;
                TextOption20 = KeyValidator.DecodeResourceString(460);
                GraceDays = 28;
                RegistryRoot = SettingNames.RegistryRootKey;
                MaxRetries = 5;
                NumberOption28 = 31;
                // Unlike LicenseData's date-only values, this keeps the current time of day and
                // adds exactly one day to it.
                ExpiryDate = DateTime.Now.AddDays(1.0);
                NumberOption32 = 20;
                NumberOption34 = 10;
                CacheMinutes = 60;
                MaxActivations = 1;
                AllowHeadless = true;
                AllowServiceMode = true;
                AllowMultiUser = true;
                AllowRemoteDesktop = true;
                AllowVmRun = true;
                AllowTimeRollback = true;
                AllowClockSkew = true;
                AllowProxyAuth = true;
                AllowTelemetry = true;
                AllowCrashReport = true;
                AllowUpdateCheck = true;
                AllowAutoRenew = true;
                AllowRestore = true;
                AllowExportKeys = true;
                AllowImportKeys = true;
                ErrorTitle = KeyValidator.DecodeResourceString(464);
                ErrorMessage = KeyValidator.DecodeResourceString(468);
                SupportEmail = KeyValidator.DecodeResourceString(472);
                SupportPhone = KeyValidator.DecodeResourceString(476);
                PurchaseUrl = KeyValidator.DecodeResourceString(480);
                RenewUrl = KeyValidator.DecodeResourceString(484);
                HelpUrl = KeyValidator.DecodeResourceString(488);
                ForumUrl = KeyValidator.DecodeResourceString(492);
                DocsUrl = KeyValidator.DecodeResourceString(496);
                BlogUrl = KeyValidator.DecodeResourceString(500);
                ReleaseNotesUrl = KeyValidator.DecodeResourceString(504);
                AllowLegacy = true;
                ExpiryWarningDays = 90;
                StatusText = "";
                LicenseFileName = KeyValidator.DecodeResourceString(508);
                Properties = new Hashtable();
            }

            /// <summary>
            /// Expects a 4-byte little-endian Int32 length N, then N bytes, then the remaining
            /// bytes. For example, a 300-byte blob starting with N = 256 gives a 256-byte block and
            /// a 300 - 4 - 256 = 40-byte remainder. Any exception, such as from a null blob or a
            /// negative N, returns false.
            /// </summary>
            internal bool TryValidateBlob(byte[] blob)
            {
                byte[] prefixed;
                byte[] remainder;
                try
                {
                    MemoryStream stream = new MemoryStream(blob);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;

                    prefixed = reader.ReadBytes(reader.ReadInt32());
                    remainder = reader.ReadBytes((int)(stream.Length - 4L - prefixed.Length));
                    reader.Close();

                    // The key comes from LoadRsaKey with resource 64 and 2048. The remainder is
                    // passed as the second argument and the prefixed block as the third, and any
                    // exception thrown by either helper also yields false.
                    if (ComponentLicenseProvider.VerifySignature(ComponentLicenseProvider.LoadRsaKey(KeyValidator.DecodeResourceString(64), 2048), remainder, prefixed))
                        return true;
                    return false;
                }
                catch
                {
                    return false;
                }
            }

            /// <summary>
            /// Reads a one-byte length at offset, so the length is 0 to 255. It copies that many
            /// following bytes and moves offset past them, ready for the next call. For example,
            /// offset 0 with source[0] = 3 copies source[1..3] and sets offset to 4. If the source
            /// is too short, Array.Copy throws.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            private static byte[] ReadLengthPrefixed(ref int offset, byte[] source)
            {
                byte[] result = new byte[(int)source[offset]];
                Array.Copy(source, offset + 1, result, 0, result.Length);
                offset = offset + 1 + result.Length;
                return result;
            }
        }

        private uint revisionCounter = 1;



        [MethodImpl(MethodImplOptions.NoInlining)]
        public ComponentLicenseProvider() { }

        /// <summary>
        /// Returns true without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool AlwaysValid()
        {
            return true;
        }

        /// <summary>
        /// Returns false without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool NeverValid()
        {
            return false;
        }

        /// <summary>
        /// Returns true without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool ShouldCheckLicense()
        {
            return true;
        }

        /// <summary>
        /// Returns false without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool ShouldSkipCheck()
        {
            return false;
        }

        /// <summary>
        /// Returns true without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsTrialAllowed()
        {
            return true;
        }

        /// <summary>
        /// Returns false without reading any input or state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool IsTrialExpired()
        {
            return false;
        }
    }

}
