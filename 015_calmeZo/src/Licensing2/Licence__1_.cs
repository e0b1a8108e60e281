/*
 * Builds machine identifiers from WMI queries and from the native adapter table, and reads and
 * writes encrypted, signed licence data for LicenseGuard. Five WMI-based getters each run their
 * query at most once. A static flag is set before querying, and the result is kept in a static
 * field that every later call returns unchanged; on failure that result is an empty string.
 * LicenseData2 turns licence values into Base64 ciphertext of UTF-16 key/value text through
 * AppendField and AppendValue, and LoadFromCipher reverses it using the shared key names in
 * ConfigKeys. LicenseData3 carries default settings and checks an RSA signature over a
 * length-prefixed blob.
 */
using System;
using System.IO;
using System.Text;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Management;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using App.Resources2;


namespace Licensing2
{
    partial class LicenseGuard : LicenseProvider
    {
        /// <summary>
        /// Returns propertyName from the first object whose read does not throw. A missing
        /// property, or a null value whose ToString throws, makes that object be skipped. The first
        /// successful read ends the search even when it yields an empty string. If enumeration
        /// itself fails, or no object succeeds, the result is an empty string, so callers never get
        /// null or an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string ReadFirstProperty(ManagementObjectCollection objects, string propertyName)
        {
            string value = "";
            try
            {
                foreach (ManagementObject item in objects)
                {
                    if (value == "")
                    {
                        try
                        {

                            // Break right after the assignment so later objects cannot replace the
                            // first value read.
                            value = item[propertyName].ToString();
                            break;
                        }
                        catch
                        {
                            value = "";
                        }
                    }
                }
            }
            catch
            {
                value = "";
            }
            return value;
        }


        /// <summary>
        /// Returns every instance of the named WMI class. Exceptions from the query are not caught
        /// here; they reach the caller, which in GetSystemId lands in its own catch.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static ManagementObjectCollection QueryWmiClass(string className)
        {
            ManagementClass managementClass = new ManagementClass(className);
            ManagementObjectCollection instances = managementClass.GetInstances();
            return instances;
        }


        /// <summary>
        /// Builds a composite ID by concatenating four properties read from the same instances, in
        /// fixed order. Each ReadFirstProperty call enumerates the collection again and contributes
        /// an empty piece when its property cannot be read, so pieces "A", "", "C" and "D" give
        /// "ACD". IsRevoked is set before querying, so a failed query is not retried and
        /// UpdateMessage stays empty on every later call.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static string GetSystemId()
        {
            if (!IsRevoked)
            {
                try
                {
                    IsRevoked = true;
                    ManagementObjectCollection instances = QueryWmiClass(EmbeddedResourceDecryptor.GetString(472));
                    UpdateMessage = ReadFirstProperty(instances, EmbeddedResourceDecryptor.GetString(436)) + ReadFirstProperty(instances, EmbeddedResourceDecryptor.GetString(476)) + ReadFirstProperty(instances, EmbeddedResourceDecryptor.GetString(480)) + ReadFirstProperty(instances, EmbeddedResourceDecryptor.GetString(484));
                }
                catch
                {
                    UpdateMessage = "";
                }
            }
            return UpdateMessage;
        }


        /// <summary>
        /// Reads one property of one WMI class through GetWmiProperty and caches it in
        /// RevokeMessage under IsSuspended, with the same run-once rule as GetSystemId. Any
        /// exception leaves an empty string cached.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static string GetBiosSerial()
        {
            if (!IsSuspended)
            {
                try
                {
                    IsSuspended = true;
                    RevokeMessage = GetWmiProperty(EmbeddedResourceDecryptor.GetString(488), EmbeddedResourceDecryptor.GetString(440));
                }
                catch
                {
                    RevokeMessage = "";
                }
            }
            return RevokeMessage;
        }


        /// <summary>
        /// Finds a serial by joining two WMI queries on a device ID. The first pass collects the ID
        /// of each object that has both the ID property and a second property whose value is
        /// neither of two excluded strings. The second pass looks through another query's objects
        /// for one whose link property equals a collected ID and that carries a serial. The first
        /// usable serial is trimmed, cached in SuspendMessage and returned; otherwise the cached
        /// value stays empty.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static string GetDiskSerial()
        {
            if (IsTransferred)
            {
                return SuspendMessage;
            }
            // Flag and cache are set before any query, so a failure below still leaves an empty
            // cached result for later calls.
            IsTransferred = true;
            SuspendMessage = "";
            System.Collections.ArrayList deviceIds;
            ManagementObjectSearcher searcher;
            ManagementObjectCollection results;
            string id;
            object value;
            try
            {

                deviceIds = new System.Collections.ArrayList();
                searcher = new ManagementObjectSearcher(EmbeddedResourceDecryptor.GetString(492));
                foreach (ManagementObject item in searcher.Get())
                {
                    // Both properties are checked for null before ToString is called on them; a
                    // null here would throw and end the whole scan in the catch below.
                    if (item[EmbeddedResourceDecryptor.GetString(496)] != null && item[EmbeddedResourceDecryptor.GetString(500)] != null
                        && item[EmbeddedResourceDecryptor.GetString(500)].ToString() != EmbeddedResourceDecryptor.GetString(504) && item[EmbeddedResourceDecryptor.GetString(500)].ToString() != EmbeddedResourceDecryptor.GetString(508))
                    {
                        deviceIds.Add(item[EmbeddedResourceDecryptor.GetString(496)].ToString());
                    }

                }
                // The second query's results are walked once for every collected ID, so each ID is
                // compared against every object.
                searcher = new ManagementObjectSearcher(EmbeddedResourceDecryptor.GetString(512));
                results = searcher.Get();
                // The outer loop follows the first query's order, so the earliest qualifying ID
                // wins even if a later ID appears first in the second query.
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject entry in results)
                    {
                        if (entry[EmbeddedResourceDecryptor.GetString(516)] != null)
                        {
                            id = entry[EmbeddedResourceDecryptor.GetString(516)].ToString();
                            if (id == deviceId && entry[EmbeddedResourceDecryptor.GetString(440)] != null)
                            {
                                value = entry[EmbeddedResourceDecryptor.GetString(440)];
                                if (value != null)
                                {
                                    // An empty serial, or one whose first character has code 31,
                                    // is not accepted. The break leaves only the inner loop, so
                                    // the search goes on with the next collected ID.
                                    if (value.ToString() == string.Empty || value.ToString()[0] == System.Convert.ToChar(31))
                                    {
                                        break;
                                    }
                                    // Trimmed before caching, so surrounding spaces never reach
                                    // callers.
                                    SuspendMessage = value.ToString().Trim();
                                    return SuspendMessage;
                                }
                            }
                        }
                    }
                }
            }
            catch
            {
                SuspendMessage = "";
            }
            // Reached when no ID matched or when the catch ran; SuspendMessage is empty in both
            // cases.
            return "";
        }
        /// <summary>
        /// Same two-query join as GetDiskSerial, but the serial is read from the first query's
        /// objects rather than the second's. The second query only confirms that a collected ID
        /// appears there. The result is the serial of the first collected ID, in first-query order,
        /// that has a non-blank serial and is found in the second query. Exceptions are swallowed,
        /// leaving TransferMessage empty from the reset before the try.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static string GetNetworkSerial()
        {
            if (IsUpgraded)
            {
                return TransferMessage;
            }
            IsUpgraded = true;
            TransferMessage = "";
            System.Collections.ArrayList deviceIds;
            System.Collections.Generic.Dictionary<string, string> serials;
            ManagementObjectSearcher searcher;
            ManagementObjectCollection results;
            string id;
            try
            {
                deviceIds = new System.Collections.ArrayList();
                serials = new System.Collections.Generic.Dictionary<string, string>();
                searcher = new ManagementObjectSearcher(EmbeddedResourceDecryptor.GetString(492));
                foreach (ManagementObject item in searcher.Get())
                {
                    if (item[EmbeddedResourceDecryptor.GetString(496)] != null && item[EmbeddedResourceDecryptor.GetString(500)] != null
                        && item[EmbeddedResourceDecryptor.GetString(500)].ToString() != EmbeddedResourceDecryptor.GetString(504) && item[EmbeddedResourceDecryptor.GetString(500)].ToString() != EmbeddedResourceDecryptor.GetString(508))
                    {
                        deviceIds.Add(item[EmbeddedResourceDecryptor.GetString(496)].ToString());
                        if (item[EmbeddedResourceDecryptor.GetString(440)] != null)
                        {
                            if (item[EmbeddedResourceDecryptor.GetString(440)].ToString().Trim().Length > 0)
                            {
                                // Keyed by device ID, so a repeated ID overwrites the earlier
                                // serial. An ID whose serial is null or blank after trimming is
                                // still collected but gets no entry, so it can never be returned.
                                serials[item[EmbeddedResourceDecryptor.GetString(496)].ToString()] = item[EmbeddedResourceDecryptor.GetString(440)].ToString().Trim();
                            }
                        }
                    }

                }
                searcher = new ManagementObjectSearcher(EmbeddedResourceDecryptor.GetString(512));
                results = searcher.Get();
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject entry in results)
                    {
                        if (entry[EmbeddedResourceDecryptor.GetString(516)] != null)
                        {
                            id = entry[EmbeddedResourceDecryptor.GetString(516)].ToString();
                            if (id == deviceId)
                            {
                                // An ID that matches but has no serial entry does not stop the
                                // search; the loops simply continue.
                                if (serials.ContainsKey(id))
                                {
                                    TransferMessage = serials[id];
                                    return TransferMessage;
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
        /// Picks the first instance of a WMI class whose ID property is present and non-empty. A
        /// candidate is dropped when its ID contains a marker substring or its second property
        /// equals either excluded value. Only the text after the last backslash is kept. The result
        /// is cached in UpgradeMessage under IsLocked, and exceptions give an empty string.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static string GetDeviceId()
        {
            if (IsLocked == false)
            {
                IsLocked = true;
                try
                {
                    string deviceId = string.Empty;

                    ManagementClass managementClass = new ManagementClass(EmbeddedResourceDecryptor.GetString(520));
                    ManagementObjectCollection instances = managementClass.GetInstances();
                    foreach (ManagementObject item in instances)
                    {
                        // Per-object catch: an object that throws while its properties are read is
                        // skipped instead of ending the scan.
                        try
                        {
                            if (deviceId == string.Empty)
                            {
                                if (item.Properties[EmbeddedResourceDecryptor.GetString(524)] != null)
                                {
                                    if (item.Properties[EmbeddedResourceDecryptor.GetString(524)].Value != null)
                                    {
                                        deviceId = item.Properties[EmbeddedResourceDecryptor.GetString(524)].Value.ToString();
                                        // Each of the three tests from here can clear the
                                        // candidate. A cleared candidate does not break, so the
                                        // loop moves on to the next object.
                                        if (deviceId.Length > 0 && deviceId.IndexOf(EmbeddedResourceDecryptor.GetString(528)) >= 0)
                                        {
                                            deviceId = "";
                                        }
                                        if (item.Properties[EmbeddedResourceDecryptor.GetString(500)] != null)
                                        {
                                            if (item.Properties[EmbeddedResourceDecryptor.GetString(500)].Value != null)
                                            {
                                                if (item.Properties[EmbeddedResourceDecryptor.GetString(500)].Value.ToString() == EmbeddedResourceDecryptor.GetString(504))
                                                {
                                                    deviceId = "";
                                                }
                                                if (item.Properties[EmbeddedResourceDecryptor.GetString(500)].Value.ToString() == EmbeddedResourceDecryptor.GetString(508))
                                                {
                                                    deviceId = "";
                                                }
                                            }
                                        }
                                        // Only a non-empty candidate stops the loop; the deviceId
                                        // == string.Empty test at the top lets a later object be
                                        // tried.
                                        if (deviceId.Length == 0)
                                        {
                                            deviceId = string.Empty;
                                        }
                                        else { break; }
                                    }
                                }
                            }
                        }
                        catch
                        { }
                    }

                    if (deviceId == string.Empty)
                    {
                        deviceId = "";
                    }
                    UpgradeMessage = deviceId;
                    if (UpgradeMessage.Length > 0)
                    {
                        string[] parts;

                        char[] separators = new char[1];
                        separators[0] = '\\';
                        // Keeps the segment after the last backslash, so X\Y\Z gives Z. With no
                        // backslash, Split returns the whole string and it is kept as is.
                        parts = UpgradeMessage.Split(separators);
                        UpgradeMessage = parts[parts.Length - 1];
                    }
                }
                catch
                {
                    UpgradeMessage = "";
                }
            }
            return UpgradeMessage;
        }
        /// <summary>
        /// Reads the adapter table through the native GetAdaptersInfo call into unmanaged memory
        /// and formats bytes of the Reserved array of the structure at the start of the buffer. The
        /// buffer starts at the marshalled size of AdapterInfoTable. When the call returns 111, the
        /// buffer is reallocated to the size written back through size and the call is made once
        /// more. Any exception yields an empty string.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string GetMacAddress()
        {
            string address = string.Empty;
            try
            {
                long size = Marshal.SizeOf(typeof(LicenseGuard.AdapterInfoTable));
                IntPtr buffer = Marshal.AllocHGlobal(new System.IntPtr(size));
                int result = GetAdaptersInfo(buffer, ref size);
                if (result == 111)
                {
                    buffer = Marshal.ReAllocHGlobal(buffer, new System.IntPtr(size));
                    result = GetAdaptersInfo(buffer, ref size);
                }
                if (result == 0)
                {
                    IntPtr current = buffer;
                    LicenseGuard.AdapterInfoTable adapterInfo = (LicenseGuard.AdapterInfoTable)Marshal.PtrToStructure(current, typeof(LicenseGuard.AdapterInfoTable));
                    // The byte count comes from the entry's ProcessId field. Each byte is
                    // formatted with the same format string and appended in order.
                    for (int index = 0; index < (long)((ulong)adapterInfo.ProcessId); index++)
                    {
                        address += adapterInfo.Reserved[index].ToString(EmbeddedResourceDecryptor.GetString(384));
                    }
                    Marshal.FreeHGlobal(buffer);
                }
                else
                {
                    Marshal.FreeHGlobal(buffer);
                }
            }
            catch
            {
            }
            if (address == string.Empty)
            {
                address = "";
            }
            return address;
        }



        [MethodImpl(MethodImplOptions.NoInlining)]
        public LicenseGuard()
        {
        }

        /// <summary>
        /// Constant predicates: each of these six methods returns a fixed value and reads no state.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool AlwaysPass()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool NeverFail()
        {
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool AlwaysAllow()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool NeverAllow()
        {
            return false;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool AlwaysGranted()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static bool NeverGranted()
        {
            return false;
        }

        uint formatVersion = 1;
    }
}


namespace Licensing2
{
    partial class LicenseGuard
    {
        /// <summary>
        /// Holds the licence field names shared by LicenseData2's writer and reader.
        /// SerializeEncrypted writes these exact strings as keys, and LoadFromCipher compares
        /// against them with ordinal equality, so both sides must see the same values. Each value
        /// is resolved once, when the class is first used, from EmbeddedResourceDecryptor.GetString
        /// at an index four above the one before it.
        /// </summary>
        internal class ConfigKeys
        {
            static ConfigKeys()
            {
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public ConfigKeys()
            {
            }

            internal static string SettingKey01 = EmbeddedResourceDecryptor.GetString(532);
            internal static string SettingKey02 = EmbeddedResourceDecryptor.GetString(536);
            internal static string SettingKey03 = EmbeddedResourceDecryptor.GetString(540);
            internal static string SettingKey04 = EmbeddedResourceDecryptor.GetString(544);
            internal static string SettingKey05 = EmbeddedResourceDecryptor.GetString(548);
            internal static string SettingKey06 = EmbeddedResourceDecryptor.GetString(552);
            internal static string SettingKey07 = EmbeddedResourceDecryptor.GetString(556);
            internal static string SettingKey08 = EmbeddedResourceDecryptor.GetString(560);
            internal static string SettingKey09 = EmbeddedResourceDecryptor.GetString(564);
            internal static string SettingKey10 = EmbeddedResourceDecryptor.GetString(568);
            internal static string SettingKey11 = EmbeddedResourceDecryptor.GetString(572);
            internal static string SettingKey12 = EmbeddedResourceDecryptor.GetString(576);
            internal static string SettingKey13 = EmbeddedResourceDecryptor.GetString(580);
            internal static string SettingKey14 = EmbeddedResourceDecryptor.GetString(584);
            internal static string SettingKey15 = EmbeddedResourceDecryptor.GetString(588);
            internal static string SettingKey16 = EmbeddedResourceDecryptor.GetString(592);
            internal static string SettingKey17 = EmbeddedResourceDecryptor.GetString(596);
            internal static string SettingKey18 = EmbeddedResourceDecryptor.GetString(600);
            internal static string SettingKey19 = EmbeddedResourceDecryptor.GetString(604);
            internal static string SettingKey20 = EmbeddedResourceDecryptor.GetString(608);
            internal static string SettingKey21 = EmbeddedResourceDecryptor.GetString(612);
            internal static string SettingKey22 = EmbeddedResourceDecryptor.GetString(616);
            internal static string SettingKey23 = EmbeddedResourceDecryptor.GetString(620);
            internal static string SettingKey24 = EmbeddedResourceDecryptor.GetString(624);
            internal static string SettingKey25 = EmbeddedResourceDecryptor.GetString(628);
            internal static string SettingKey26 = EmbeddedResourceDecryptor.GetString(632);
            /// <summary>
            /// The twelve keys from here through EditionKey are the ones LicenseData2 reads and
            /// writes. SettingKey14 above is LicenseData3's default ProductKey.
            /// </summary>
            internal static string LicenseLevelKey = EmbeddedResourceDecryptor.GetString(636);
            internal static string SeatCountKey = EmbeddedResourceDecryptor.GetString(640);
            internal static string GraceDaysKey = EmbeddedResourceDecryptor.GetString(644);
            internal static string RetryCountKey = EmbeddedResourceDecryptor.GetString(648);
            internal static string UniqueIdKey = EmbeddedResourceDecryptor.GetString(652);
            internal static string IssueDateKey = EmbeddedResourceDecryptor.GetString(656);
            internal static string ExpiryDateKey = EmbeddedResourceDecryptor.GetString(660);
            internal static string CustomerNameKey = EmbeddedResourceDecryptor.GetString(664);
            internal static string LastCheckDateKey = EmbeddedResourceDecryptor.GetString(668);
            internal static string ActiveFlagKey = EmbeddedResourceDecryptor.GetString(672);
            internal static string ProductNameKey = EmbeddedResourceDecryptor.GetString(676);
            internal static string EditionKey = EmbeddedResourceDecryptor.GetString(680);
            internal static string SettingKey39 = EmbeddedResourceDecryptor.GetString(684);
            internal static string SettingKey40 = EmbeddedResourceDecryptor.GetString(688);
        }

        /// <summary>
        /// Holds licence values and converts them to and from an encrypted string. The text form
        /// alternates keys and values. SerializeEncrypted writes all twelve pairs in fixed order,
        /// while LoadFromCipher matches by key, so order does not matter to the reader. Fields
        /// absent from the text keep their current values.
        /// </summary>
        internal class LicenseData2
        {

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseData2()
            {
                // Both dates start at today's date with a zero time part, the same shape ParseDate
                // produces.
                IssueDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                ExpiryDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);

            }
            internal DateTime IssueDate;

            internal DateTime ExpiryDate;

            /// <summary>
            /// LastCheckDate keeps this far-past default unless loaded text carries the last-check
            /// key.
            /// </summary>
            internal DateTime LastCheckDate = new DateTime(1700, 1, 1);
            internal int LicenseLevel;
            internal int SeatCount;

            /// <summary>
            /// GraceDays is 1 when the text has no grace-days key.
            /// </summary>
            internal int GraceDays = 1;
            internal ulong UniqueId;
            internal int RetryCount;
            internal string CustomerName = "";
            internal bool IsActive = true;
            internal string ProductName = "";
            internal string Edition = "";
            private string serializedPayload = "";

            /// <summary>
            /// Decodes Base64, decrypts in CBC mode with the caller's key and IV, reads the
            /// plaintext as UTF-16 and parses it into fields. Decoding and decryption sit outside
            /// the try, so bad Base64, a wrong key or bad padding throw to the caller; only parsing
            /// failures return false. Fields are updated as parsing goes, so a failure part way
            /// leaves the earlier fields already changed.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool LoadFromCipher(string cipherText, byte[] key, byte[] iv)
            {
                byte[] cipherBytes = System.Convert.FromBase64String(cipherText);
                SymmetricAlgorithm algorithm = EmbeddedResourceDecryptor.hc();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform decryptor = algorithm.CreateDecryptor(key, iv);
                System.IO.MemoryStream output = new System.IO.MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, decryptor, CryptoStreamMode.Write);
                cryptoStream.Write(cipherBytes, 0, cipherBytes.Length);
                cryptoStream.FlushFinalBlock();
                byte[] plainBytes = output.ToArray();
                output.Close();
                cryptoStream.Close();
                // The parameter is reused to hold the decrypted text.
                cipherText = Encoding.Unicode.GetString(plainBytes, 0, plainBytes.Length);
                string[] fields;
                int index;
                try
                {
                    string text = cipherText;
                    char[] separators = new char[1];
                    separators[0] = '|';
                    fields = text.Split(separators);

                    // Entries pair up as a key at index 2i and its value at 2i+1. An odd trailing
                    // entry is ignored and unknown keys are skipped: "K1|5|K2|7|X" has five
                    // entries, two pairs, and X is dropped. A value that contains '|' shifts every
                    // later pair. When a key repeats, the last value wins.
                    for (index = 0; index < fields.Length / 2; index++)
                    {
                        if (fields[index * 2] == LicenseGuard.ConfigKeys.LicenseLevelKey)
                        { LicenseLevel = ParseInt(fields[index * 2 + 1]); }
                        else
                            if (fields[index * 2] == LicenseGuard.ConfigKeys.SeatCountKey)
                        { SeatCount = ParseInt(fields[index * 2 + 1]); }
                        else
                                if (fields[index * 2] == LicenseGuard.ConfigKeys.GraceDaysKey)
                        { GraceDays = ParseInt(fields[index * 2 + 1]); }
                        else
                                    if (fields[index * 2] == LicenseGuard.ConfigKeys.RetryCountKey)
                        { RetryCount = ParseInt(fields[index * 2 + 1]); }
                        else
                                        if (fields[index * 2] == LicenseGuard.ConfigKeys.UniqueIdKey)
                        { UniqueId = ParseULong(fields[index * 2 + 1]); }
                        else
                                            if (fields[index * 2] == LicenseGuard.ConfigKeys.IssueDateKey)
                        { IssueDate = ParseDate(fields[index * 2 + 1]); }
                        else
                                                if (fields[index * 2] == LicenseGuard.ConfigKeys.ExpiryDateKey)
                        { ExpiryDate = ParseDate(fields[index * 2 + 1]); }
                        else
                                                    if (fields[index * 2] == LicenseGuard.ConfigKeys.LastCheckDateKey)
                        { LastCheckDate = ParseDate(fields[index * 2 + 1]); }
                        else
                                                        if (fields[index * 2] == LicenseGuard.ConfigKeys.ActiveFlagKey)
                        { IsActive = ParseActiveFlag(fields[index * 2 + 1]); }
                        else
                                                            if (fields[index * 2] == LicenseGuard.ConfigKeys.CustomerNameKey)
                        { CustomerName = fields[index * 2 + 1]; }
                        else
                                                                if (fields[index * 2] == LicenseGuard.ConfigKeys.ProductNameKey)
                        { ProductName = fields[index * 2 + 1]; }
                        else
                                                                    if (fields[index * 2] == LicenseGuard.ConfigKeys.EditionKey)
                        { Edition = fields[index * 2 + 1]; }

                    }
                }
                catch
                {
                    return false;
                }
                return true;

            }

            /// <summary>
            /// True only for an exact, case-sensitive match with the string AppendValue writes for
            /// true. Any other text, including the string written for false, gives false.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool ParseActiveFlag(string value)
            {
                if (value == EmbeddedResourceDecryptor.GetString(300))
                {
                    return true;
                }
                return false;


            }
            /// <summary>
            /// Convert.ToInt32 on text: non-numeric or out-of-range input throws, and
            /// LoadFromCipher turns that into a false result.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal int ParseInt(string value)
            {
                return System.Convert.ToInt32(value);

            }
            /// <summary>
            /// Works like ParseInt but unsigned 64-bit, so negative values throw as well.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal ulong ParseULong(string value)
            {
                return System.Convert.ToUInt64(value);

            }

            /// <summary>
            /// Reads a date from fixed positions: four year characters, then two for month and two
            /// for day, with anything after the eighth character ignored. Text shorter than eight
            /// characters, non-digit parts, or an impossible month or day throw. For a written date
            /// to read back, AppendValue's formats must produce this 4-2-2 layout.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal DateTime ParseDate(string value)
            {
                string year = value.Substring(0, 4);
                string month = value.Substring(4, 2);
                string day = value.Substring(6, 2);

                return new DateTime(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day));
            }
            /// <summary>
            /// Rebuilds the payload from scratch by appending the twelve keys, each followed by its
            /// value. It then encodes the payload as UTF-16, encrypts it in CBC mode with the given
            /// key and IV and returns it as Base64. The payload field ends up holding the Base64
            /// result, not the plain text. LoadFromCipher restores the fields from this output with
            /// the same key and IV, as long as no string value contains the separator.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal string SerializeEncrypted(byte[] key, byte[] iv)
            {

                // Cleared first because AppendField chooses whether to write a separator from the
                // payload length; text left from an earlier call would otherwise be prefixed to
                // the new pairs.
                serializedPayload = "";

                AppendField(LicenseGuard.ConfigKeys.LicenseLevelKey);
                AppendValue(LicenseLevel);
                AppendField(LicenseGuard.ConfigKeys.SeatCountKey);
                AppendValue(SeatCount);
                AppendField(LicenseGuard.ConfigKeys.GraceDaysKey);
                AppendValue(GraceDays);
                AppendField(LicenseGuard.ConfigKeys.RetryCountKey);
                AppendValue(RetryCount);
                AppendField(LicenseGuard.ConfigKeys.UniqueIdKey);
                AppendValue(UniqueId);
                AppendField(LicenseGuard.ConfigKeys.IssueDateKey);
                AppendValue(IssueDate);
                AppendField(LicenseGuard.ConfigKeys.ExpiryDateKey);
                AppendValue(ExpiryDate);
                AppendField(LicenseGuard.ConfigKeys.LastCheckDateKey);
                AppendValue(LastCheckDate);
                AppendField(LicenseGuard.ConfigKeys.ActiveFlagKey);
                AppendValue(IsActive);
                AppendField(LicenseGuard.ConfigKeys.CustomerNameKey);
                AppendValue(CustomerName);
                AppendField(LicenseGuard.ConfigKeys.ProductNameKey);
                AppendValue(ProductName);
                AppendField(LicenseGuard.ConfigKeys.EditionKey);
                AppendValue(Edition);
                // UTF-16 here must match the Encoding.Unicode decode in LoadFromCipher.
                byte[] plainBytes = Encoding.Unicode.GetBytes(serializedPayload);
                SymmetricAlgorithm algorithm = EmbeddedResourceDecryptor.hc();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform encryptor = algorithm.CreateEncryptor(key, iv);
                MemoryStream output = new MemoryStream();
                CryptoStream cryptoStream = new CryptoStream(output, encryptor, CryptoStreamMode.Write);
                cryptoStream.Write(plainBytes, 0, plainBytes.Length);
                cryptoStream.FlushFinalBlock();
                byte[] cipherBytes = output.ToArray();
                output.Close();
                cryptoStream.Close();

                serializedPayload = Convert.ToBase64String(cipherBytes);

                return serializedPayload;

            }

            /// <summary>
            /// Writes the separator only when the payload already has text, so the first key has
            /// none in front, while AppendValue always writes one. Together they give key1, sep,
            /// value1, sep, key2, sep, value2 and so on, with no trailing separator.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void AppendField(string name)
            {

                if (serializedPayload.Length > 0)
                {
                    serializedPayload += EmbeddedResourceDecryptor.GetString(692);
                }
                serializedPayload += name;
            }
            /// <summary>
            /// Formats by runtime type. int and ulong use the default ToString. A DateTime is
            /// written as year, month and day, each with its own format string and joined without
            /// separators. A string is written as is, and a bool as one of two fixed strings. Any
            /// other type throws, and so does a null string, since null fails every type test.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void AppendValue(object value)
            {

                serializedPayload += EmbeddedResourceDecryptor.GetString(692);

                if (value is int)
                {
                    serializedPayload += ((int)value).ToString();
                }
                else if (value is DateTime)
                {
                    serializedPayload += ((DateTime)value).Year.ToString(EmbeddedResourceDecryptor.GetString(696)) + ((DateTime)value).Month.ToString(EmbeddedResourceDecryptor.GetString(700)) + ((DateTime)value).Day.ToString(EmbeddedResourceDecryptor.GetString(700));
                }
                else if (value is ulong)
                {
                    serializedPayload += ((ulong)value).ToString();
                }
                else if (value is string)
                {
                    serializedPayload += value.ToString();
                }
                else if (value is bool)
                {
                    if ((bool)value)
                    {
                        serializedPayload += EmbeddedResourceDecryptor.GetString(300);
                    }
                    else
                    {
                        serializedPayload += EmbeddedResourceDecryptor.GetString(704);
                    }
                }
                else { throw new Exception(EmbeddedResourceDecryptor.GetString(708)); }
            }
        }

        internal partial class LicenseData3
        {


            /// <summary>
            /// Sets each default explicitly, repeating the values the field initializers already
            /// give. LicenseText, Entries, Cache and ExpiryDate are set only here. Fields the
            /// constructor does not touch, such as IsEnabled or MaxSessions, stay false or zero.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseData3()
            {
                LicenseText = "";
                Entries = new ArrayList();
                AllowOffline = true;
                AllowNetwork = true;
                OwnerName = "";
                OwnerEmail = "";
                AllowEditing = true;
                AllowImport = true;
                ContactUrl = "";
                AllowBackup = true;
                ProductId = EmbeddedResourceDecryptor.GetString(712);
                MaxUsers = 28;
                ProductKey = LicenseGuard.ConfigKeys.SettingKey14;
                MaxDevices = 5;
                ExpiryGraceDays = 31;
                // DateTime.Now plus one day keeps the current time of day, unlike LicenseData2's
                // dates, which have a zero time part.
                ExpiryDate = DateTime.Now.AddDays(1);
                ActivationCount = 20;
                MaxActivations = 10;
                CheckInterval = 60;
                Level = 1;
                AllowPrint = true;
                AllowExport2 = true;
                AllowEdit = true;
                AllowSave = true;
                AllowShare = true;
                AllowSync2 = true;
                AllowImport2 = true;
                AllowMultiSeat = true;
                AllowBackup2 = true;
                AllowRestore = true;
                AllowReport = true;
                AllowAnalytics = true;
                AllowAutoUpdate = true;
                AllowDeveloperMode = true;
                AllowBetaChannel = true;
                CustomerId = EmbeddedResourceDecryptor.GetString(716);
                BackupUrl = EmbeddedResourceDecryptor.GetString(720);
                ProductName = EmbeddedResourceDecryptor.GetString(724);
                ContactName = EmbeddedResourceDecryptor.GetString(728);
                ContactEmail = EmbeddedResourceDecryptor.GetString(732);
                AppName = EmbeddedResourceDecryptor.GetString(736);
                CompanyName = EmbeddedResourceDecryptor.GetString(740);
                Company = EmbeddedResourceDecryptor.GetString(744);
                FileName = EmbeddedResourceDecryptor.GetString(748);
                Folder = EmbeddedResourceDecryptor.GetString(752);
                MachineName = EmbeddedResourceDecryptor.GetString(756);
                IsHardwareBound = true;
                Revision = 90;
                Signature = "";
                Comment = EmbeddedResourceDecryptor.GetString(760);
                Cache = new Hashtable();
            }
            internal string LicenseText;

            internal ArrayList Entries;

            internal bool AllowOffline = true;
            internal bool AllowNetwork = true;
            internal bool AllowExport;
            internal bool IsEnabled;
            internal bool IsLocked;
            internal string OwnerName = "";
            internal string OwnerEmail = "";
            internal bool IsPerpetual;
            internal bool AllowPrinting;
            internal bool AllowEditing = true;
            internal bool AllowSharing;
            internal bool AllowUpdates;
            internal bool AllowImport = true;
            internal bool AllowReporting;
            internal bool AllowApi;
            internal bool AllowPlugins;
            internal string ContactUrl = "";
            internal bool AllowBackup = true;
            internal bool AllowSync;
            internal bool AllowCustomBranding;
            internal string ProductId = EmbeddedResourceDecryptor.GetString(712);
            internal bool AllowReadOnly;
            internal int MaxUsers = 28;
            internal string ProductKey = LicenseGuard.ConfigKeys.SettingKey14;
            internal int MaxDevices = 5;
            internal int MaxSessions;
            internal bool IsSubscription;
            internal bool IsDebug;
            internal int ExpiryGraceDays = 31;
            internal bool HasExpiry;
            internal DateTime ExpiryDate;
            internal bool IsActivated;
            internal int ActivationCount = 20;
            internal bool HasWarning;
            internal int MaxActivations = 10;
            internal bool AutoRenew;
            internal int CheckInterval = 60;
            internal bool IsAutoRenew;
            internal int Level = 1;
            internal bool Enabled;
            internal bool AllowPrint = true;
            internal bool AllowExport2 = true;
            internal bool AllowEdit = true;
            internal bool AllowSave = true;
            internal bool AllowShare = true;
            internal bool AllowSync2 = true;
            internal bool AllowImport2 = true;
            internal bool AllowMultiSeat = true;
            internal bool AllowBackup2 = true;
            internal bool AllowRestore = true;
            internal bool AllowReport = true;
            internal bool AllowAnalytics = true;
            internal bool AllowAccess;
            internal bool AllowAutoUpdate = true;
            internal bool AllowDeveloperMode = true;
            internal bool AllowBetaChannel = true;
            internal string CustomerId = EmbeddedResourceDecryptor.GetString(716);
            internal string BackupUrl = EmbeddedResourceDecryptor.GetString(720);
            internal string ProductName = EmbeddedResourceDecryptor.GetString(724);
            internal string ContactName = EmbeddedResourceDecryptor.GetString(728);
            internal string ContactEmail = EmbeddedResourceDecryptor.GetString(732);
            internal string AppName = EmbeddedResourceDecryptor.GetString(736);
            internal string CompanyName = EmbeddedResourceDecryptor.GetString(740);
            internal string Company = EmbeddedResourceDecryptor.GetString(744);
            internal string FileName = EmbeddedResourceDecryptor.GetString(748);
            internal string Folder = EmbeddedResourceDecryptor.GetString(752);
            internal string MachineName = EmbeddedResourceDecryptor.GetString(756);
            internal bool IsHardwareBound = true;
            internal int Revision = 90;
            internal string Signature = "";
            internal string Comment = EmbeddedResourceDecryptor.GetString(760);
            internal Hashtable Cache;
            internal static LicenseHolder2 SharedCache;

            /// <summary>
            /// Splits the blob into an RSA signature and the signed data, then verifies one against
            /// the other. The layout is a little-endian Int32 length L, then L signature bytes,
            /// then all remaining bytes as data; a 300-byte blob with L = 256 gives 40 data bytes.
            /// The key comes from LoadRsaKey with size 2048. Any exception, such as a blob shorter
            /// than four bytes or a negative L, returns false.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal bool VerifyBlob(byte[] blob)
            {
                try
                {
                    MemoryStream stream = new MemoryStream(blob);
                    BinaryReader reader = new BinaryReader(stream);
                    stream.Position = 0;
                    byte[] signature = reader.ReadBytes(reader.ReadInt32());
                    // Uses the number of signature bytes actually read, so if L exceeds what is
                    // left, the data part is empty.
                    byte[] data = reader.ReadBytes((int)(stream.Length - 4 - signature.Length));
                    reader.Close();

                    if (VerifySignature(LicenseGuard.LoadRsaKey(EmbeddedResourceDecryptor.GetString(348), 2048), data, signature))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                catch
                {
                    return false;
                }
            }

            /// <summary>
            /// Reads one item stored as a single length byte (0 to 255) followed by that many
            /// bytes, and moves offset past both. With offset 10 and buffer[10] = 3, bytes 11 to 13
            /// are returned and offset becomes 14. An offset or length that runs past the buffer
            /// throws.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            private static byte[] ReadLengthPrefixed(ref int offset, byte[] buffer)
            {
                byte[] result = new byte[(int)buffer[offset]];
                Array.Copy(buffer, offset + 1, result, 0, result.Length);
                offset = offset + 1 + result.Length;

                return result;
            }
        }
    }

}
