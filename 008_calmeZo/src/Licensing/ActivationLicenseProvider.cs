/*
 * Collects machine-specific values and reads and writes license data for a LicenseProvider
 * subclass. Three static lookups run WMI queries or the IP Helper GetAdaptersInfo call and return
 * a string. Each returns "" on failure, and the WMI lookups keep their first result for the rest
 * of the process. Nested LicenseData writes its fields as alternating name and value tokens,
 * encrypts them with a CBC cipher from CryptoHelper and Base64-encodes the result; DecryptLicense
 * reverses those steps using the names held in LicenseFieldNames. LicenseData2 holds product
 * settings with defaults and checks a blob made of a length-prefixed signature followed by a
 * payload.
 */
using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Security;
using System.Security.Principal;
using System.Security.Cryptography;
using System.Runtime.InteropServices;
using System.Net.NetworkInformation;
using System.Management;
using System.ComponentModel;
using System.Text;
using System.Runtime.CompilerServices;
namespace Licensing
{
    [DesignTimeVisible(false)]
    internal partial class ActivationLicenseProvider : LicenseProvider
    {
        #pragma warning disable 0414
        uint bitMask = 1;
        #pragma warning restore 0414

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        public ActivationLicenseProvider()
        {
        }

        #region static
        /// <summary>
        /// Native IP Helper entry point. It fills the caller's buffer with adapter records and
        /// writes the size it needs back through pBufOutLen when the buffer is too small.
        /// </summary>
        [DllImport("iphlpapi.dll", CharSet = CharSet.Ansi)]
        internal static extern int GetAdaptersInfo(System.IntPtr pAdapterInfo, ref System.Int64 pBufOutLen);
        /// <summary>
        /// Each cached value is paired with a loaded flag. The flag, not the string, decides
        /// whether the lookup runs again, so a cached "" from a failed lookup is returned as is.
        /// </summary>
        private static string cachedMacAddress;
        private static bool macAddressLoaded;
        private static string cachedDiskSerial;
        private static bool diskSerialLoaded;
        private static string cachedNetworkAddress;
        private static bool networkAddressLoaded;
        /// <summary>
        /// Returns a trimmed property value from the second WMI query, for the first adapter from
        /// the first query that passes the filter and has a usable value. The result is cached for
        /// the process. Any exception gives "".
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetMacAddress()
        {
            if (macAddressLoaded)
            {
                return cachedMacAddress;
            }

            // The flag is set before the query runs, so a query that throws or finds nothing is
            // never retried.
            macAddressLoaded = true;
            cachedMacAddress = "";
            try
            {
                ArrayList deviceIds;
                deviceIds = new ArrayList();
                ManagementObjectSearcher searcher;
                // The first query lists candidate objects. Their identifier property (key 1152)
                // later links them to the second query's results.
                searcher = new ManagementObjectSearcher(CryptoHelper.GetString(1148));
                foreach (ManagementObject adapter in searcher.Get())
                {
                    // An object is kept only if it has an identifier and its status property (key
                    // 1156) is present and equals neither of the two excluded values.
                    if (adapter[CryptoHelper.GetString(1152)] != null && adapter[CryptoHelper.GetString(1156)] != null && adapter[CryptoHelper.GetString(1156)].ToString() != CryptoHelper.GetString(1160) && adapter[CryptoHelper.GetString(1156)].ToString() != CryptoHelper.GetString(1164))
                    {
                        // deviceIds keeps the order of the first query, and that order decides
                        // which adapter wins below.
                        deviceIds.Add(adapter[CryptoHelper.GetString(1152)].ToString());
                    }
                }

                // The collection from the second query is fetched once and scanned again for each
                // kept identifier.
                searcher = new ManagementObjectSearcher(CryptoHelper.GetString(1168));
                ManagementObjectCollection configurations;
                configurations = searcher.Get();
                // The identifiers form the outer loop, so the first kept identifier that has a
                // usable value wins, whatever order the configurations come in.
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject configuration in configurations)
                    {
                        if (configuration[CryptoHelper.GetString(1172)] != null)
                        {
                            string index;
                            index = configuration[CryptoHelper.GetString(1172)].ToString();
                            // Both sides are compared as strings produced by ToString, so the
                            // match is an exact, case-sensitive text comparison.
                            if (index == deviceId)
                            {
                                if (configuration[CryptoHelper.GetString(1096)] != null)
                                {
                                    object address;
                                    address = configuration[CryptoHelper.GetString(1096)];
                                    if (address != null)
                                    {
                                        // An empty value is rejected, and so is a value whose
                                        // first character has code 31. The search then moves on to
                                        // the next identifier.
                                        if (address.ToString() != string.Empty && address.ToString()[0] != Convert.ToChar(31))
                                        {
                                            cachedMacAddress = address.ToString().Trim();
                                            return cachedMacAddress;
                                        }
                                    }

                                    // Once a non-null value has been seen for this identifier, the
                                    // other configurations are not checked. A configuration whose
                                    // value is null does not end the scan.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The exception is not passed on. The caller gets "", and the cache flag stays
                // set.
                cachedMacAddress = "";
            }

            return "";
        }

        /// <summary>
        /// Reads the value (key 1096) straight from the objects of the first query. The second
        /// query is used only to confirm that a matching configuration exists. Returns the first
        /// kept identifier's value that passes both steps. The result is cached and exceptions give
        /// "".
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetNetworkAdapterAddress()
        {
            if (networkAddressLoaded)
            {
                return cachedNetworkAddress;
            }

            networkAddressLoaded = true;
            cachedNetworkAddress = "";
            try
            {
                ArrayList deviceIds;
                deviceIds = new ArrayList();
                Dictionary<string, string> addresses;
                addresses = new Dictionary<string, string>();
                ManagementObjectSearcher searcher;
                searcher = new ManagementObjectSearcher(CryptoHelper.GetString(1148));
                foreach (ManagementObject adapter in searcher.Get())
                {
                    if (adapter[CryptoHelper.GetString(1152)] != null && adapter[CryptoHelper.GetString(1156)] != null && adapter[CryptoHelper.GetString(1156)].ToString() != CryptoHelper.GetString(1160) && adapter[CryptoHelper.GetString(1156)].ToString() != CryptoHelper.GetString(1164))
                    {
                        deviceIds.Add(adapter[CryptoHelper.GetString(1152)].ToString());
                        // Only non-blank values are stored, trimmed, so an identifier without an
                        // entry in addresses can never be returned.
                        if (adapter[CryptoHelper.GetString(1096)] != null && adapter[CryptoHelper.GetString(1096)].ToString().Trim().Length > 0)
                        {
                            // If an identifier appears twice, the later object's value replaces
                            // the earlier one.
                            addresses[adapter[CryptoHelper.GetString(1152)].ToString()] = adapter[CryptoHelper.GetString(1096)].ToString().Trim();
                        }
                    }
                }

                searcher = new ManagementObjectSearcher(CryptoHelper.GetString(1168));
                ManagementObjectCollection configurations;
                configurations = searcher.Get();
                foreach (string deviceId in deviceIds)
                {
                    foreach (ManagementObject configuration in configurations)
                    {
                        if (configuration[CryptoHelper.GetString(1172)] != null)
                        {
                            string index;
                            index = configuration[CryptoHelper.GetString(1172)].ToString();
                            if (index == deviceId)
                            {
                                // This returns on the first configuration whose identifier matches
                                // and has a stored value. Identifiers with no matching
                                // configuration are skipped even if they have a stored value.
                                if (addresses.ContainsKey(index))
                                {
                                    cachedNetworkAddress = addresses[index];
                                    return cachedNetworkAddress;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
            }

            return "";
        }

        /// <summary>
        /// Walks the instances of a WMI class and keeps the first non-empty property value (key
        /// 1180) that passes the filters. Only the text after the last backslash is kept, and the
        /// result is cached. Any failure gives "".
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        private static string GetDiskSerial()
        {
            if (diskSerialLoaded)
            {
                return cachedDiskSerial;
            }

            // As with the other lookups, the flag is set first, so the disk query runs at most
            // once per process.
            diskSerialLoaded = true;
            try
            {
                string serial;
                serial = string.Empty;
                ManagementClass diskClass;
                diskClass = new ManagementClass(CryptoHelper.GetString(1176));
                ManagementObjectCollection disks;
                disks = diskClass.GetInstances();
                foreach (ManagementObject disk in disks)
                {
                    // The try block is per disk, so one disk that throws (for example on a missing
                    // property) is skipped and the loop moves on to the next.
                    try
                    {
                        if (serial == string.Empty)
                        {
                            if (disk.Properties[CryptoHelper.GetString(1180)] != null)
                            {
                                if (disk.Properties[CryptoHelper.GetString(1180)].Value != null)
                                {
                                    serial = disk.Properties[CryptoHelper.GetString(1180)].Value.ToString();
                                    if (serial.Length > 0)
                                    {
                                        // A value that contains the marker string from key 1184 is
                                        // dropped.
                                        if (serial.IndexOf(CryptoHelper.GetString(1184)) >= 0)
                                        {
                                            serial = "";
                                        }
                                    }
                                }
                            }

                            // The status check runs after the value is read and can blank it out
                            // again, using the same two excluded values as the adapter filters.
                            if (disk.Properties[CryptoHelper.GetString(1156)] != null)
                            {
                                if (disk.Properties[CryptoHelper.GetString(1156)].Value != null)
                                {
                                    if (disk.Properties[CryptoHelper.GetString(1156)].Value.ToString() == CryptoHelper.GetString(1160))
                                    {
                                        serial = "";
                                    }

                                    if (disk.Properties[CryptoHelper.GetString(1156)].Value.ToString() == CryptoHelper.GetString(1164))
                                    {
                                        serial = "";
                                    }
                                }
                            }

                            // The first accepted value ends the loop. While serial is empty, the
                            // outer guard lets each new disk be tried.
                            if (serial.Length == 0)
                            {
                                serial = string.Empty;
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

                if (serial == string.Empty)
                {
                    serial = "";
                }

                cachedDiskSerial = serial;
                // Keeps only the last backslash-separated part. For example, "abc\def" becomes
                // "def", and a value without a backslash is unchanged.
                if (cachedDiskSerial.Length > 0)
                {
                    string[] parts;
                    parts = cachedDiskSerial.Split('\\');
                    cachedDiskSerial = parts[parts.Length - 1];
                }
            }
            catch (Exception ex)
            {
                cachedDiskSerial = "";
            }

            return cachedDiskSerial;
        }

        /// <summary>
        /// Calls GetAdaptersInfo and builds a string from the hardware address bytes of the first
        /// adapter record only. Each byte is formatted with the pattern from key 1040. Returns ""
        /// on any error.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static string GetFirmwareTableString()
        {
            string address;
            address = string.Empty;
            try
            {
                long bufferLength;
                // The first call offers room for one record. If that is not enough, the API
                // reports the size it needs in bufferLength.
                bufferLength = System.Runtime.InteropServices.Marshal.SizeOf(typeof(AdapterInfoBuffer));
                IntPtr buffer;
                buffer = System.Runtime.InteropServices.Marshal.AllocHGlobal((IntPtr)bufferLength);
                int result;
                result = GetAdaptersInfo(buffer, ref bufferLength);
                // The Win32 code 111 (ERROR_BUFFER_OVERFLOW) means the buffer was too small. The
                // buffer is grown to the reported size and the call is made once more.
                if (result == 111)
                {
                    buffer = System.Runtime.InteropServices.Marshal.ReAllocHGlobal(buffer, (IntPtr)bufferLength);
                    result = GetAdaptersInfo(buffer, ref bufferLength);
                }

                // Zero means success. Only then is the buffer read as a record.
                if (result == 0)
                {
                    System.IntPtr current;
                    current = buffer;
                    AdapterInfoBuffer adapterInfo;
                    // Only the record at the start of the buffer is read. Any further adapters
                    // linked after it are ignored.
                    adapterInfo = (AdapterInfoBuffer)System.Runtime.InteropServices.Marshal.PtrToStructure(current, typeof(AdapterInfoBuffer));
                    // AddressLength sets how many bytes of Address are used. For example, a length
                    // of 6 gives six formatted bytes joined with no separator.
                    for (int i = 0; i < (long)adapterInfo.AddressLength; i++)
                    {
                        address = address + adapterInfo.Address[i].ToString(CryptoHelper.GetString(1040));
                    }

                    // The buffer is released on both the success and the failure branch before the
                    // method returns.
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

            if (address == string.Empty)
            {
                address = "";
            }

            return address;
        }

        /// <summary>
        /// These six helpers return fixed values: the "Always" ones return true and the "Never"
        /// ones return false.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsAlwaysValid()
        {
            bool valid;
            valid = true;
            return valid;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsNeverValid()
        {
            return false;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsAlwaysEnabled()
        {
            return true;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsNeverEnabled()
        {
            return false;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsAlwaysActive()
        {
            return true;
        }

        [MethodImplAttribute(MethodImplOptions.NoInlining)]
        internal static bool IsNeverActive()
        {
            return false;
        }
        #endregion

        /// <summary>
        /// Holds the name strings used as keys in the serialized license text. They are filled
        /// once, by the static constructor, on first use of the class.
        /// </summary>
        internal class LicenseFieldNames
        {
            internal static string SpareKey01;
            internal static string SpareKey02;
            internal static string SpareKey03;
            internal static string SpareKey04;
            internal static string SpareKey05;
            internal static string SpareKey06;
            internal static string SpareKey07;
            internal static string SpareKey08;
            internal static string SpareKey09;
            internal static string SpareKey10;
            internal static string SpareKey11;
            internal static string SpareKey12;
            internal static string SpareKey13;
            internal static string DefaultNameKey;
            internal static string SpareKey14;
            internal static string SpareKey15;
            internal static string SpareKey16;
            internal static string SpareKey17;
            internal static string SpareKey18;
            internal static string SpareKey19;
            internal static string SpareKey20;
            internal static string SpareKey21;
            internal static string SpareKey22;
            internal static string SpareKey23;
            internal static string SpareKey24;
            internal static string SpareKey25;
            internal static string UserCountKey;
            internal static string DeviceLimitKey;
            internal static string EditionKey;
            internal static string GraceDaysKey;
            internal static string ProductCodeKey;
            internal static string IssueDateKey;
            internal static string RenewalDateKey;
            internal static string CustomerNameKey;
            internal static string ExpiryDateKey;
            internal static string ActiveFlagKey;
            internal static string CompanyNameKey;
            internal static string ContactEmailKey;
            internal static string SpareKey26;
            internal static string SpareKey27;
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseFieldNames()
            {
                Bootstrap.Initialize();
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            static LicenseFieldNames()
            {
                Bootstrap.Initialize();
                SpareKey01 = CryptoHelper.GetString(1188);
                SpareKey02 = CryptoHelper.GetString(1192);
                SpareKey03 = CryptoHelper.GetString(1196);
                SpareKey04 = CryptoHelper.GetString(1200);
                SpareKey05 = CryptoHelper.GetString(1204);
                SpareKey06 = CryptoHelper.GetString(1208);
                SpareKey07 = CryptoHelper.GetString(1212);
                SpareKey08 = CryptoHelper.GetString(1216);
                SpareKey09 = CryptoHelper.GetString(1220);
                SpareKey10 = CryptoHelper.GetString(1224);
                SpareKey11 = CryptoHelper.GetString(1228);
                SpareKey12 = CryptoHelper.GetString(1232);
                SpareKey13 = CryptoHelper.GetString(1236);
                DefaultNameKey = CryptoHelper.GetString(1240);
                SpareKey14 = CryptoHelper.GetString(1244);
                SpareKey15 = CryptoHelper.GetString(1248);
                SpareKey16 = CryptoHelper.GetString(1252);
                SpareKey17 = CryptoHelper.GetString(1256);
                SpareKey18 = CryptoHelper.GetString(1260);
                SpareKey19 = CryptoHelper.GetString(1264);
                SpareKey20 = CryptoHelper.GetString(1268);
                SpareKey21 = CryptoHelper.GetString(1272);
                SpareKey22 = CryptoHelper.GetString(1276);
                SpareKey23 = CryptoHelper.GetString(1280);
                SpareKey24 = CryptoHelper.GetString(1284);
                SpareKey25 = CryptoHelper.GetString(1288);
                UserCountKey = CryptoHelper.GetString(1292);
                DeviceLimitKey = CryptoHelper.GetString(1296);
                EditionKey = CryptoHelper.GetString(1300);
                GraceDaysKey = CryptoHelper.GetString(1304);
                ProductCodeKey = CryptoHelper.GetString(1308);
                IssueDateKey = CryptoHelper.GetString(1312);
                RenewalDateKey = CryptoHelper.GetString(1316);
                CustomerNameKey = CryptoHelper.GetString(1320);
                ExpiryDateKey = CryptoHelper.GetString(1324);
                ActiveFlagKey = CryptoHelper.GetString(1328);
                CompanyNameKey = CryptoHelper.GetString(1332);
                ContactEmailKey = CryptoHelper.GetString(1336);
                SpareKey26 = CryptoHelper.GetString(1340);
                SpareKey27 = CryptoHelper.GetString(1344);
            }
        }

        /// <summary>
        /// License fields with defaults, plus their conversion to and from an encrypted Base64
        /// string. encodedPayload is a scratch buffer that EncryptLicense rebuilds on each call.
        /// </summary>
        internal class LicenseData
        {
            internal DateTime IssueDate;
            internal DateTime RenewalDate;
            internal DateTime ExpiryDate;
            internal int UserCount;
            internal int DeviceLimit;
            internal int EditionLevel;
            internal ulong ProductCode;
            internal int GraceDays;
            internal string CustomerName;
            internal bool IsActive;
            internal string CompanyName;
            internal string ContactEmail;
            private string encodedPayload;
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseData()
            {
                Bootstrap.Initialize();
                // Issue and renewal dates default to today's date with no time part. The expiry
                // date defaults to 1 January 1700.
                IssueDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                RenewalDate = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                ExpiryDate = new DateTime(1700, 1, 1);
                EditionLevel = 1;
                CustomerName = "";
                IsActive = true;
                CompanyName = "";
                ContactEmail = "";
                encodedPayload = "";
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool DecryptLicense(string payload, byte[] key, byte[] iv)
            {
                byte[] data;
                // Decoding and decryption run outside the try block. Malformed Base64 or a padding
                // or key error therefore throws to the caller instead of returning false.
                data = System.Convert.FromBase64String(payload);
                SymmetricAlgorithm algorithm;
                algorithm = CryptoHelper.CreateCipher();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform transform;
                transform = algorithm.CreateDecryptor(key, iv);
                MemoryStream stream;
                stream = new MemoryStream();
                CryptoStream cryptoStream;
                cryptoStream = new CryptoStream(stream, transform, CryptoStreamMode.Write);
                cryptoStream.Write(data, 0, data.Length);
                cryptoStream.FlushFinalBlock();
                byte[] plain;
                plain = stream.ToArray();
                stream.Close();
                cryptoStream.Close();
                // The plaintext is read as UTF-16, the same encoding EncryptLicense uses for its
                // bytes.
                payload = Encoding.Unicode.GetString(plain, 0, plain.Length);
                try
                {
                    string[] fields;
                    fields = payload.Split('|');
                    // Tokens are read in pairs, name then value, and a trailing odd token is
                    // ignored. For example, "A|1|B|2|C" gives two pairs and drops "C". Unknown
                    // names are skipped, and a repeated name keeps the last value.
                    for (int i = 0; i < fields.Length / 2; i++)
                    {
                        if (fields[i * 2] == LicenseFieldNames.UserCountKey)
                        {
                            UserCount = ParseInt(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.DeviceLimitKey)
                        {
                            DeviceLimit = ParseInt(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.EditionKey)
                        {
                            EditionLevel = ParseInt(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.GraceDaysKey)
                        {
                            GraceDays = ParseInt(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.ProductCodeKey)
                        {
                            ProductCode = ParseULong(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.IssueDateKey)
                        {
                            IssueDate = ParseDate(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.RenewalDateKey)
                        {
                            RenewalDate = ParseDate(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.ExpiryDateKey)
                        {
                            ExpiryDate = ParseDate(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.ActiveFlagKey)
                        {
                            IsActive = ParseActiveFlag(fields[i * 2 + 1]);
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.CustomerNameKey)
                        {
                            CustomerName = fields[i * 2 + 1];
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.CompanyNameKey)
                        {
                            CompanyName = fields[i * 2 + 1];
                            continue;
                        }

                        if (fields[i * 2] == LicenseFieldNames.ContactEmailKey)
                        {
                            ContactEmail = fields[i * 2 + 1];
                            continue;
                        }
                    }
                }
                catch
                {
                    return false;
                }

                return true;
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool ParseActiveFlag(string value)
            {
                if (value == CryptoHelper.GetString(956))
                {
                    return true;
                }

                return false;
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal int ParseInt(string value)
            {
                return System.Convert.ToInt32(value);
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal ulong ParseULong(string value)
            {
                return System.Convert.ToUInt64(value);
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal DateTime ParseDate(string value)
            {
                string year;
                year = value.Substring(0, 4);
                string month;
                month = value.Substring(4, 2);
                string day;
                day = value.Substring(6, 2);
                return new DateTime(System.Convert.ToInt32(year), System.Convert.ToInt32(month), System.Convert.ToInt32(day));
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal string EncryptLicense(byte[] key, byte[] iv)
            {
                // The buffer is cleared first so that repeated calls do not add to the previous
                // output. AppendField also relies on it being empty to leave out the leading
                // separator.
                encodedPayload = "";
                AppendField(LicenseFieldNames.UserCountKey);
                AppendValue(UserCount);
                AppendField(LicenseFieldNames.DeviceLimitKey);
                AppendValue(DeviceLimit);
                AppendField(LicenseFieldNames.EditionKey);
                AppendValue(EditionLevel);
                AppendField(LicenseFieldNames.GraceDaysKey);
                AppendValue(GraceDays);
                AppendField(LicenseFieldNames.ProductCodeKey);
                AppendValue(ProductCode);
                AppendField(LicenseFieldNames.IssueDateKey);
                AppendValue(IssueDate);
                AppendField(LicenseFieldNames.RenewalDateKey);
                AppendValue(RenewalDate);
                AppendField(LicenseFieldNames.ExpiryDateKey);
                AppendValue(ExpiryDate);
                AppendField(LicenseFieldNames.ActiveFlagKey);
                AppendValue(IsActive);
                AppendField(LicenseFieldNames.CustomerNameKey);
                AppendValue(CustomerName);
                AppendField(LicenseFieldNames.CompanyNameKey);
                AppendValue(CompanyName);
                AppendField(LicenseFieldNames.ContactEmailKey);
                AppendValue(ContactEmail);
                byte[] plain;
                plain = Encoding.Unicode.GetBytes(encodedPayload);
                SymmetricAlgorithm algorithm;
                algorithm = CryptoHelper.CreateCipher();
                algorithm.Mode = CipherMode.CBC;
                ICryptoTransform transform;
                transform = algorithm.CreateEncryptor(key, iv);
                MemoryStream stream;
                stream = new MemoryStream();
                CryptoStream cryptoStream;
                cryptoStream = new CryptoStream(stream, transform, CryptoStreamMode.Write);
                cryptoStream.Write(plain, 0, plain.Length);
                cryptoStream.FlushFinalBlock();
                byte[] encrypted;
                encrypted = stream.ToArray();
                stream.Close();
                cryptoStream.Close();
                // encodedPayload is reused to hold the final Base64 ciphertext, not the plaintext.
                encodedPayload = System.Convert.ToBase64String(encrypted);
                return encodedPayload;
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal void AppendField(string name)
            {
                if (encodedPayload.Length > 0)
                {
                    encodedPayload = encodedPayload + CryptoHelper.GetString(1348);
                }

                encodedPayload = encodedPayload + name;
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal void AppendValue(object value)
            {
                encodedPayload = encodedPayload + CryptoHelper.GetString(1348);
                if (value is int)
                {
                    encodedPayload = encodedPayload + ((int)value).ToString();
                    return;
                }

                if (value is DateTime)
                {
                    // The year, month and day are joined with no separator, using the format
                    // strings from keys 1352 and 1356. ParseDate reads them back by fixed
                    // position.
                    encodedPayload = encodedPayload + ((DateTime)value).Year.ToString(CryptoHelper.GetString(1352)) + ((DateTime)value).Month.ToString(CryptoHelper.GetString(1356)) + ((DateTime)value).Day.ToString(CryptoHelper.GetString(1356));
                    return;
                }

                if (value is ulong)
                {
                    encodedPayload = encodedPayload + ((ulong)value).ToString();
                    return;
                }

                // A null string fails the is-check and falls through to the throw, so
                // CustomerName, CompanyName and ContactEmail must not be null when EncryptLicense
                // runs.
                if (value is string)
                {
                    encodedPayload = encodedPayload + value.ToString();
                    return;
                }

                if (value is bool)
                {
                    // True and false are written as the strings from keys 956 and 1360.
                    // ParseActiveFlag treats only the first as true.
                    if ((bool)value)
                    {
                        encodedPayload = encodedPayload + CryptoHelper.GetString(956);
                        return;
                    }

                    encodedPayload = encodedPayload + CryptoHelper.GetString(1360);
                    return;
                }

                throw new Exception(CryptoHelper.GetString(1364));
            }
        }

        internal partial class LicenseData2
        {
            /// <summary>
            /// Product and behaviour settings for LicenseData2. Fields not set in the constructor
            /// keep their type defaults of false, 0 or null.
            /// </summary>
            internal string ProductName;
            internal ArrayList AllowedAddresses;
            internal bool CheckOnStartup;
            internal bool CheckOnTimer;
            internal bool ShowWarnings;
            internal bool EnableLogging;
            internal bool AllowTrial;
            internal string TrialMessage;
            internal string ExpiredMessage;
            internal bool ShowExpiryDialog;
            internal bool AllowRenewal;
            internal bool UseHardwareBinding;
            internal bool UseMacBinding;
            internal bool UseDiskBinding;
            internal bool UseNetworkCheck;
            internal bool AllowClockRollback;
            internal bool ShowRegistrationForm;
            internal bool AllowCopyProtection;
            internal string ContactUrl;
            internal bool EnableRemoteCheck;
            internal bool AllowOfflineGrace;
            internal bool ForceRestart;
            internal string ActivationUrl;
            internal bool LogAttempts;
            internal int MaxActivationAttempts;
            internal string DefaultKeyName;
            internal int RetryDelaySeconds;
            internal int ExpiryWarningDays;
            internal bool ShowCountdown;
            internal bool EnableTamperCheck;
            internal int TrialDays;
            internal bool AllowExtension;
            internal DateTime NextCheckDate;
            internal bool CheckAtExit;
            internal int CheckIntervalMinutes;
            internal bool EnableBackup;
            internal int BackupLimit;
            internal bool AllowMigration;
            internal int TimeoutSeconds;
            internal bool AllowMultiInstance;
            internal int InstanceLimit;
            internal bool EnableWatermark;
            internal bool ShowLicenseInfo;
            internal bool ShowBuildInfo;
            internal bool EnableUpdateCheck;
            internal bool AllowSkipUpdate;
            internal bool EnableAnalytics;
            internal bool EnableCrashReport;
            internal bool EnableDebugLog;
            internal bool EnableProfiling;
            internal bool AllowSettingsEdit;
            internal bool EnableAutoRepair;
            internal bool EnableSelfTest;
            internal bool EnableNotifications;
            internal bool AllowReset;
            internal bool EnableEncryption;
            internal bool EnableCompression;
            internal bool EnableSignature;
            internal string PrimaryMessage;
            internal string SecondaryMessage;
            internal string SupportEmail;
            internal string SalesEmail;
            internal string WebsiteUrl;
            internal string PurchaseUrl;
            internal string RenewalUrl;
            internal string HelpUrl;
            internal string ReleaseNotesUrl;
            internal string FeedbackUrl;
            internal string UpdateUrl;
            internal bool AllowFallback;
            internal int FallbackDays;
            internal string LastError;
            internal string ApplicationTitle;
            internal Hashtable SettingsTable;
            internal static LicenseVerifier ValidationHandler;
            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            public LicenseData2()
            {
                Bootstrap.Initialize();
                ProductName = "";
                AllowedAddresses = new ArrayList();
                CheckOnStartup = true;
                CheckOnTimer = true;
                TrialMessage = "";
                ExpiredMessage = "";
                UseHardwareBinding = true;
                UseNetworkCheck = true;
                ContactUrl = "";
                EnableRemoteCheck = true;
                ActivationUrl = CryptoHelper.GetString(1368);
                MaxActivationAttempts = 28;
                // DefaultKeyName is copied from LicenseFieldNames, so this constructor triggers
                // that class's static constructor if it has not already run.
                DefaultKeyName = ActivationLicenseProvider.LicenseFieldNames.DefaultNameKey;
                RetryDelaySeconds = 5;
                TrialDays = 31;
                // NextCheckDate is one day after construction and includes the current time of
                // day.
                NextCheckDate = DateTime.Now.AddDays(1);
                CheckIntervalMinutes = 20;
                BackupLimit = 10;
                TimeoutSeconds = 60;
                InstanceLimit = 1;
                ShowLicenseInfo = true;
                ShowBuildInfo = true;
                EnableUpdateCheck = true;
                AllowSkipUpdate = true;
                EnableAnalytics = true;
                EnableCrashReport = true;
                EnableDebugLog = true;
                EnableProfiling = true;
                AllowSettingsEdit = true;
                EnableAutoRepair = true;
                EnableSelfTest = true;
                EnableNotifications = true;
                EnableEncryption = true;
                EnableCompression = true;
                EnableSignature = true;
                PrimaryMessage = CryptoHelper.GetString(1372);
                SecondaryMessage = CryptoHelper.GetString(1376);
                SupportEmail = CryptoHelper.GetString(1380);
                SalesEmail = CryptoHelper.GetString(1384);
                WebsiteUrl = CryptoHelper.GetString(1388);
                PurchaseUrl = CryptoHelper.GetString(1392);
                RenewalUrl = CryptoHelper.GetString(1396);
                HelpUrl = CryptoHelper.GetString(1400);
                ReleaseNotesUrl = CryptoHelper.GetString(1404);
                FeedbackUrl = CryptoHelper.GetString(1408);
                UpdateUrl = CryptoHelper.GetString(1412);
                AllowFallback = true;
                FallbackDays = 90;
                LastError = "";
                ApplicationTitle = CryptoHelper.GetString(1416);
                SettingsTable = new Hashtable();
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            internal bool VerifyLicense(byte[] data)
            {
                try
                {
                    MemoryStream stream;
                    stream = new MemoryStream(data);
                    BinaryReader reader;
                    reader = new BinaryReader(stream);
                    stream.Position = 0;
                    byte[] signature;
                    // The layout starts with a 4-byte little-endian signature length read by
                    // BinaryReader, followed by that many signature bytes. A negative length
                    // throws and ends in false.
                    signature = reader.ReadBytes(reader.ReadInt32());
                    byte[] payload;
                    // Everything after the signature is the payload. For example, a 300-byte blob
                    // with a prefix of 256 gives 300-4-256 = 40 payload bytes.
                    payload = reader.ReadBytes((int)stream.Length - 4 - signature.Length);
                    reader.Close();
                    // The public key text comes from key 1008, and 2048 is passed to LoadPublicKey
                    // along with it.
                    if (ActivationLicenseProvider.VerifySignature(ActivationLicenseProvider.LoadPublicKey(CryptoHelper.GetString(1008), 2048), payload, signature))
                    {
                        return true;
                    }

                    return false;
                }
                catch
                {
                }

                return false;
            }

            [MethodImplAttribute(MethodImplOptions.NoInlining)]
            private static byte[] ReadLengthPrefixed(ref int offset, byte[] buffer)
            {
                byte[] result;
                result = new byte[(int)buffer[offset]];
                // If the length byte claims more bytes than the buffer holds, Array.Copy throws
                // ArgumentException.
                Array.Copy(buffer, offset + 1, result, 0, result.Length);
                // For example, at offset 0 with buffer[0] = 3, bytes 1 to 3 are copied and offset
                // becomes 4.
                offset = offset + 1 + result.Length;
                return result;
            }
        }
    }
}
